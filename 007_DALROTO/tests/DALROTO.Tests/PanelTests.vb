Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The device panels of a tile's big view, on simulated devices: each job from the user's edit on
''' the panel to the value the device holds.
''' </summary>
<Collection("DALROTO devices")>
Public Class PanelTests
    Implements IDisposable
    ''' <summary>
    ''' The amp that most tests open.
    ''' </summary>
    Private Const AmpMAC As String = "001BDE0A1001"
    ''' <summary>
    ''' Used only by the supervise test, which gives the simulator this amp's status before its tile
    ''' opens.
    ''' </summary>
    Private Const TwoWayAmpMAC As String = "001BDE0A1002"
    ''' <summary>
    ''' A column device; the simulator's Columns(0) is the column whose LED, test tone, button lock
    ''' and display the Iconyx tests check.
    ''' </summary>
    Private Const ColumnMAC As String = "001BDE0A0A21"
    ' A PN1R at 96 kHz: the firmware with the limit-band filters.
    Private Const LimitAmpMAC As String = "001BDE0A1003"
    ''' <summary>
    ''' One fixture serves the whole collection, so the simulator, the program's logic and the
    ''' window stay up between tests.
    ''' </summary>
    Private ReadOnly F As PanelFixture

    Public Sub New(ByVal Fixture As PanelFixture)
        F = Fixture
        ' xUnit builds a new instance for each test, so every test starts here on an empty canvas
        ' with a fresh message watcher.
        F.ClearCanvas()
    End Sub

    ''' <summary>
    ''' No job of a test put up an error message.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The watcher is stopped first, so Messages cannot change while it is checked. Its texts
        ' become the failure message.
        F.EndTest()
        Assert.True(F.Messages.Count = 0, String.Join(Environment.NewLine, F.Messages))
    End Sub

    <Fact>
    Public Sub FiltersPEQGainReachesTheAmp()
        Dim Tile As Amp = F.OpenTab(AmpMAC, Function(b) b.TabFilters)
        Dim Panel As ControlPanel = Tile.BigPanel._ControlPanel
        PanelFixture.UserSets(Panel.GainPEQ3, 6)
        Assert.Equal(6.0, Panel.FilterGraph.Chart.EQ(3).Gain)
        ' PEQ3 on the panel is EQ(3) on the chart but UserEqualizer(2) in the unit, which counts
        ' from zero. DeviceValue waits for the write queue to empty and must read 6 × 8388608 =
        ' 50331648 as text.
        Assert.Equal(CInt(6 * 8388608).ToString, F.DeviceValue(Tile.myAmp, Tile.myAmp.UserEqualizer(2).OffsetGain))
    End Sub

    ''' <summary>
    ''' A typed high-pass corner shows on the graph at once: the chart on the screen changes, and
    ''' the old corner's curve goes (back at 100 Hz the chart is as it was).
    ''' </summary>
    <Fact>
    Public Sub FiltersHighPassFrequencyRedrawsTheGraph()
        Dim Tile As Amp = F.OpenTab(AmpMAC, Function(b) b.TabFilters)
        Dim Panel As ControlPanel = Tile.BigPanel._ControlPanel
        Dim Chart As Control = Panel.FilterGraph.Chart
        ' Pumps pending paints, then copies the chart's pixels from the screen. The test therefore
        ' compares what is drawn, not the chart's model.
        Dim Shown As Func(Of Drawing.Bitmap) = Function()
                                                   Application.DoEvents()
                                                   Dim Screen As New Drawing.Bitmap(Chart.Width, Chart.Height)
                                                   Using g As Drawing.Graphics = Drawing.Graphics.FromImage(Screen)
                                                       g.CopyFromScreen(Chart.PointToScreen(Drawing.Point.Empty), Drawing.Point.Empty, Chart.Size)
                                                   End Using
                                                   Return Screen
                                               End Function
        Dim Before As Drawing.Bitmap = Shown()
        PanelFixture.UserSets(Panel.FreqhighListBox, 200)
        ' WaitFor returns silently when its 2 seconds run out, so the assert after it repeats the
        ' check.
        PanelFixture.WaitFor(Function() Not BitMapEquals(Before, Shown()), 2)
        Assert.False(BitMapEquals(Before, Shown()))
        ' Equal pixels back at 100 Hz show that the 200 Hz curve was removed, not drawn over.
        PanelFixture.UserSets(Panel.FreqhighListBox, 100)
        PanelFixture.WaitFor(Function() BitMapEquals(Before, Shown()), 2)
        Assert.True(BitMapEquals(Before, Shown()))
    End Sub

    <Fact>
    Public Sub FiltersLinkwitzRileySendsAnEvenSlope()
        Dim Tile As Amp = F.OpenTab(AmpMAC, Function(p) p.TabFilters)
        Dim Panel As ControlPanel = Tile.BigPanel._ControlPanel
        ' Each list gets the focus before its change, as a user's edit would, the way UserSets
        ' does for number boxes.
        Panel.HightypeListBox.Focus()
        Panel.HightypeListBox.SelectedItem = "Butterworth"
        Panel.HighSlopeListBox.Focus()
        ' Slope index 2 is set under Butterworth. Switching to Linkwitz-Riley must move it to
        ' index 3, which the chart shows as order 4.
        Panel.HighSlopeListBox.SelectedIndex = 2
        Panel.HightypeListBox.Focus()
        Panel.HightypeListBox.SelectedItem = "Linkwitz-Riley"
        Assert.Equal(3, Panel.HighSlopeListBox.SelectedIndex)
        Assert.Equal("4", Panel.FilterGraph.Chart.HighPass.Order)
        F.Sent()
        With Tile.myAmp.UserHighPass
            ' Slope and type are spoiled first, so ReadAllValues has to refill them from the
            ' device. Otherwise the asserts could pass on values the panel set in the model.
            .Slope = 1 : .Type = ""
            .ReadAllValues()
            Assert.Equal(4, .Slope)
            Assert.Equal("Linkwitz-Riley", .Type)
        End With
    End Sub

    <Fact>
    Public Sub FiltersBypassAllBypassesEveryBandOnTheAmp()
        Dim Tile As Amp = F.OpenTab(AmpMAC, Function(p) p.TabFilters)
        Dim Panel As ControlPanel = Tile.BigPanel._ControlPanel
        PanelFixture.UserSets(Panel.GainPEQ1, 4)
        ' Band 1 is switched on if its button does not show the on image, because the gain is
        ' expected on the device only with the band on: 4 × 8388608 = 33554432.
        If Not BitMapEquals(Panel.EQBypass1.BackgroundImage, DALROTO.My.Resources.eq_on) Then PanelFixture.UserClicks(Panel.EQBypass1)
        Assert.Equal(CInt(4 * 8388608).ToString, F.DeviceValue(Tile.myAmp, Tile.myAmp.UserEqualizer(0).OffsetGain))
        ' Bypass All sets the band's bypass flag and writes 0 as its gain on the device.
        PanelFixture.UserClicks(Panel.BypassAllFiltersButton)
        Assert.True(Tile.myAmp.UserEqualizer(0).Bypass)
        Assert.Equal("0", F.DeviceValue(Tile.myAmp, Tile.myAmp.UserEqualizer(0).OffsetGain))
        ' The second click must restore the gain the model kept, 33554432 again.
        PanelFixture.UserClicks(Panel.BypassAllFiltersButton)
        Assert.Equal(CInt(4 * 8388608).ToString, F.DeviceValue(Tile.myAmp, Tile.myAmp.UserEqualizer(0).OffsetGain))
    End Sub

    <Fact>
    Public Sub FiltersDynamicsAndDelayReachTheAmp()
        Dim Tile As Amp = F.OpenTab(AmpMAC, Function(p) p.TabFilters)
        Dim Panel As ControlPanel = Tile.BigPanel._ControlPanel
        Dim Unit As RCData.IAmp = Tile.myAmp
        PanelFixture.UserSets(Panel.ThresholdUpDown, -12)
        PanelFixture.UserSets(Panel.DelayUpDown, 10)
        F.Sent()
        ' As above, each value is zeroed in the model and then read back, so the asserts see what
        ' the device holds.
        Unit.UserCompressor.Threshold = 0 : Unit.UserCompressor.ReadThresh()
        Assert.Equal(-12.0, Unit.UserCompressor.Threshold)
        Unit.UserDelay.Value = 0 : Unit.UserDelay.ReadDelay()
        Assert.Equal(10.0, Unit.UserDelay.Value)
    End Sub

    <Fact>
    Public Sub XoverAllPassGainAndPolarityReachTheAmp()
        ' True turns on engineering mode, without which the crossover tab is not there.
        Dim Tile As Amp = F.OpenTab(AmpMAC, Function(p) p.TabXover, True)
        Dim Panel As CrossoverPanel = Tile.BigPanel._CrossoverPanel
        Dim Unit As RCData.IAmp = Tile.myAmp
        ' Each control is clicked or set while its own sub-tab is the selected one.
        Panel.TabControlCrossover.SelectedTab = Panel.TabAllPass
        PanelFixture.UserClicks(Panel.APNum2)
        Panel.TabControlCrossover.SelectedTab = Panel.TabChannels
        PanelFixture.UserSets(Panel.LFGain, -3)
        PanelFixture.UserClicks(Panel.LFGainInvertButton)
        F.Sent()
        Unit.AllPassSelect.OutSelect(1) = 0 : Unit.AllPassSelect.ReadAllValues()
        ' Read back from the device after zeroing, as are the LF gain and polarity below.
        Assert.Equal(3, Unit.AllPassSelect.OutSelect(1))
        Unit.LFGain.Value = 0 : Unit.LFGain.PolarityInverted = False : Unit.LFGain.ReadGain()
        Assert.Equal(-3.0, Unit.LFGain.Value)
        Assert.True(Unit.LFGain.PolarityInverted)
    End Sub

    <Fact>
    Public Sub EngineeringLimitersAndLimitBandFilterReachTheAmp()
        ' This amp's firmware has the limit-band filters, so the LF low-pass box must be visible.
        Dim Tile As Amp = F.OpenTab(LimitAmpMAC, Function(p) p.TabEngineering, True)
        Dim Panel As EngineeringPanel = Tile.BigPanel._EngineeringPanel
        Dim Unit As RCData.IAmp = Tile.myAmp
        Assert.True(Panel.LFLowPassBox.Visible)
        PanelFixture.UserSets(Panel.LFThermalLimit, -6)
        PanelFixture.UserSets(Panel.LFExcursionFrequency, 80)
        Panel.LFLowPassSlope.Focus()
        ' Slope index 1 in the list reads back from the device as slope 2.
        Panel.LFLowPassSlope.SelectedIndex = 1
        F.Sent()
        Unit.LFThermal.Threshold = 0 : Unit.LFThermal.ReadThresh()
        Assert.Equal(-6.0, Unit.LFThermal.Threshold)
        Unit.LFExcursion.Frequency = 0 : Unit.LFExcursion.ReadAllValues()
        Assert.Equal(80, Unit.LFExcursion.Frequency)
        With CType(Unit, RCData.CPx1v200).LFLimitLowPass
            .Slope = 0 : .ReadAllValues()
            Assert.Equal(2, .Slope)
        End With
    End Sub

    ''' <summary>
    ''' A new limit is read back from the amp after its write: back on the tab, the boxes show the
    ''' limits last typed, not the ones before.
    ''' </summary>
    <Fact>
    Public Sub EngineeringLimitsShowTheLastEditAfterATabSwitch()
        Dim Tile As Amp = F.OpenTab(LimitAmpMAC, Function(p) p.TabEngineering, True)
        PanelFixture.UserSets(Tile.BigPanel._EngineeringPanel.LFThermalLimit, -4)
        PanelFixture.UserSets(Tile.BigPanel._EngineeringPanel.LFPeakLimit, -3)
        ' Leaving the tab and coming back fills the boxes again from the unit's values. The values
        ' -4 and -3 show only if the reads after the writes updated the model.
        Tile.BigPanel.MainTabs.SelectedTab = Tile.BigPanel.TabAbout
        Tile.BigPanel.MainTabs.SelectedTab = Tile.BigPanel.TabEngineering
        Assert.Equal(-4D, Tile.BigPanel._EngineeringPanel.LFThermalLimit.Value)
        Assert.Equal(-3D, Tile.BigPanel._EngineeringPanel.LFPeakLimit.Value)
    End Sub

    <Fact>
    Public Sub IOInputsPadAndCalriLixRoutingReachTheAmp()
        Dim Tile As Amp = F.OpenTab(AmpMAC, Function(p) p.TabIO)
        Dim Panel As ConnectPanel = Tile.BigPanel._ConnectPanel
        Dim Unit As RCData.IAmp = Tile.myAmp
        ' Analog input 2 reads back as main input selection 5, and the pad is checked on the
        ' simulated device itself.
        PanelFixture.UserClicks(Panel.RadioMainAnalog2)
        PanelFixture.UserClicks(Panel.PadButton)
        PanelFixture.UserSets(Panel.CNRx1Bundle, 7)
        PanelFixture.UserClicks(Panel.CNIn1)
        PanelFixture.UserClicks(Panel.CNRx1Ch3)
        Panel.CNTx1BR1.Focus()
        Panel.CNTx1BR1.SelectedItem = "20"
        F.Sent()
        Unit.MainInputSelect.OutSelect(1) = 0 : Unit.MainInputSelect.ReadAllValues()
        Assert.Equal(5, Unit.MainInputSelect.OutSelect(1))
        ' Polled on the simulator for up to WaitFor's default of 15 seconds; the assert then
        ' repeats the check.
        PanelFixture.WaitFor(Function() F.Sim.Device(AmpMAC).Amp.Pad)
        Assert.True(F.Sim.Device(AmpMAC).Amp.Pad)
        Assert.Equal(7, Unit.RxBundles.GetBundle(1))
        Unit.RxBundles.ClearIOAssignment(1, 3)
        Unit.RxBundles.GetIOAssignment(1)
        Assert.Equal(3, Unit.RxBundles.IOAssignments(1).Item(0).Channel)
        ' The "20" picked in the Tx 1 list reads back as the Twty resolution.
        Assert.Equal(RCData.IBundles.BitResolution.Twty, Unit.TxBundles.GetResolution(1, 1))
    End Sub

    <Fact>
    Public Sub SuperviseShowsTheStatusAndSetsTheListenersGain()
        ' Set on the simulator before the two-way amp's tile opens, so its first reading already
        ' holds the value. The panel must show it as "ECode 5" with the HF status panel hidden.
        F.Sim.Device(TwoWayAmpMAC).Snmp("1.3.6.1.4.1.2680.1.1.3.3.0") = DeviceSimulator.SnmpValue.Int(&H105)
        Dim Listener As Amp = F.OpenTab(AmpMAC, Function(p) p.TabAbout)
        ' The first tile's amp is made the listener. The gain set on the second tile's supervise
        ' panel must then reach that amp's user gain.
        PanelFixture.UserClicks(Listener.BigPanel._SupervisePanel.ListenerCheck)
        Dim Tile As Amp = F.OpenTab(TwoWayAmpMAC, Function(p) p.TabAbout)
        Dim Panel As SupervisePanel = Tile.BigPanel._SupervisePanel
        Assert.Equal("ECode 5", Panel.ErrorsDetected.Text)
        Assert.False(Panel.HFStatusPanel.Visible)
        PanelFixture.UserSets(Panel.ListenerGainUpDown, -20)
        F.Sent()
        Listener.myAmp.UserGain.Value = 0 : Listener.myAmp.UserGain.ReadGain()
        Assert.Equal(-20.0, Listener.myAmp.UserGain.Value)
    End Sub

    ''' <summary>
    ''' The amp reports 125 °F: Preferences › Metric shows it in Celsius.
    ''' </summary>
    <Fact>
    Public Sub SuperviseShowsTheTemperatureInTheChosenUnits()
        ' MainPreferences is shared by every test in the run, so the old measurement system is
        ' kept and put back in Finally.
        Dim Kept As RCData.Prefs.MeausurementSystem = MainPreferences.Measurement
        MainPreferences.Measurement = RCData.Prefs.MeausurementSystem.Metric
        Try
            Dim Tile As Amp = F.OpenTab(AmpMAC, Function(p) p.TabAbout)
            ' 125 °F is (125 − 32) × 5 / 9 ≈ 51.7 °C, shown rounded as "52 C".
            Assert.Equal("52 C", Tile.BigPanel._SupervisePanel.TempLabel.Text)
        Finally
            MainPreferences.Measurement = Kept
        End Try
    End Sub

    <Fact>
    Public Sub SuperviseICWinksAndTestsAColumn()
        Dim Tile As Amp = F.OpenTab(ColumnMAC, Function(p) p.TabSuperviseIC)
        Dim Panel As SupervisePanelIC = Tile.BigPanel._SupervisePanelIC
        Dim Column As DeviceSimulator.IconyxColumn = F.Sim.Device(ColumnMAC).Columns(0)
        PanelFixture.UserClicks(Panel.ToggleLEDButtonIC1)
        ' The LED is polled on the simulator until it is on. The tone fields below are asserted
        ' right after the click, with no wait.
        PanelFixture.WaitFor(Function() Column.Led)
        Assert.True(Column.Led)
        ' The high tone is chosen by setting Checked directly; only the test button is clicked as
        ' a user would.
        Panel.TestToneHigh.Checked = True
        PanelFixture.UserClicks(Panel.TestIC1Button)
        Assert.True(Column.TestHigh)
        Assert.NotEmpty(Column.Tone)
    End Sub

    <Fact>
    Public Sub IconyxButtonsLockAndDisplayReachTheColumn()
        Dim Tile As Amp = F.OpenTab(ColumnMAC, Function(p) p.TabControlIC)
        Dim Panel As IconyxPanel = Tile.BigPanel._IconyxPanel
        Dim Column As DeviceSimulator.IconyxColumn = F.Sim.Device(ColumnMAC).Columns(0)
        ' The display button toggles, so the state before the click is kept and the test asserts a
        ' change in either direction.
        Dim DisplayWasOn As Boolean = Column.DisplayOn
        PanelFixture.UserClicks(Panel.LockButtonsButton)
        PanelFixture.UserClicks(Panel.SevenSegButton)
        PanelFixture.WaitFor(Function() Column.ButtonLock And Column.DisplayOn <> DisplayWasOn)
        Assert.True(Column.ButtonLock)
        Assert.NotEqual(DisplayWasOn, Column.DisplayOn)
    End Sub

    <Fact>
    Public Sub BeamSteeringExportsAndImportsTheBeamData()
        Dim Tile As Amp = F.OpenTab(ColumnMAC, Function(p) p.TabControlIC)
        PanelFixture.UserClicks(Tile.BigPanel._IconyxPanel.BeamButton)
        ' Single fails the test unless the beam button has opened exactly one beam window.
        Dim Window As BeamAimingWindow = Application.OpenForms.OfType(Of BeamAimingWindow).Single
        ' A new GUID name in the temp folder, so no earlier file is overwritten or read.
        Dim File As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid.ToString & ".txt")
        Dim Comment As String = Window.LineArrayApplication.panelProjectStatus.textBoxComments.Text
        ' Answering types the path into the save dialog and presses Save. While it runs, the
        ' message watcher leaves open any dialog that has a Save button.
        F.Answering("Save", Sub() PanelFixture.UserClicks(Window.ExportSetupButton), Sub(Dialog) PanelFixture.TypeFileName(Dialog, File))
        Assert.True(IO.File.Exists(File))
        ' The comment is changed first, so getting the saved text back shows that the import read
        ' the file.
        Window.LineArrayApplication.panelProjectStatus.textBoxComments.Text = "changed"
        F.Answering("Open", Sub() PanelFixture.UserClicks(Window.ImportSetupButton), Sub(Dialog) PanelFixture.TypeFileName(Dialog, File))
        Assert.Equal(Comment, Window.LineArrayApplication.panelProjectStatus.textBoxComments.Text)
        IO.File.Delete(File)
        Window.Hide()
    End Sub

    <Fact>
    Public Sub SysTuneEQWritesAndBypassesAllOnTheAmp()
        Dim Tile As Amp = F.OpenTab(AmpMAC, Function(p) p.TabIO)
        ' A separate window, bound to the tile by SetNewControl; Using disposes it at the end.
        Using Window As New SysTuneEQ
            Window.Show()
            Window.SetNewControl(Tile)
            PanelFixture.UserSets(Window.GainPEQ2, 5)
            ' GainPEQ2 is UserEqualizer(1): 5 × 8388608 = 41943040. Bypass writes 0, and the
            ' second click must restore 41943040.
            Assert.Equal(CInt(5 * 8388608).ToString, F.DeviceValue(Tile.myAmp, Tile.myAmp.UserEqualizer(1).OffsetGain))
            PanelFixture.UserClicks(Window.BypassAllFiltersButton)
            Assert.Equal("0", F.DeviceValue(Tile.myAmp, Tile.myAmp.UserEqualizer(1).OffsetGain))
            PanelFixture.UserClicks(Window.BypassAllFiltersButton)
            Assert.Equal(CInt(5 * 8388608).ToString, F.DeviceValue(Tile.myAmp, Tile.myAmp.UserEqualizer(1).OffsetGain))
        End Using
    End Sub

    <Fact>
    Public Sub FiltersValueSetByCodeAfterATypedEditIsNotSent()
        Dim Tile As Amp = F.OpenTab(AmpMAC, Function(p) p.TabFilters)
        Dim Panel As ControlPanel = Tile.BigPanel._ControlPanel
        ' The user types 5 and moves on: the typed value is committed and sent.
        Panel.GainPEQ5.Focus()
        Panel.GainPEQ5.ForeColor = Drawing.Color.Red
        Panel.GainPEQ5.Text = "5"
        ' Moving the focus on and pumping events commits the typed text, as a user leaving the box
        ' does.
        Panel.GainPEQ6.Focus()
        Application.DoEvents()
        ' Band 5 is UserEqualizer(4), so the device must hold 5 × 8388608 = 41943040.
        Assert.Equal(CInt(5 * 8388608).ToString, F.DeviceValue(Tile.myAmp, Tile.myAmp.UserEqualizer(4).OffsetGain))
        ' A value the program puts in another box afterwards stays on the screen.
        Panel.GainPEQ7.Value = 3
        ' DeviceValue first waits for the write queue to empty, so "0" means no write of 3 was
        ' queued for band 7.
        Assert.Equal("0", F.DeviceValue(Tile.myAmp, Tile.myAmp.UserEqualizer(6).OffsetGain))
    End Sub

End Class

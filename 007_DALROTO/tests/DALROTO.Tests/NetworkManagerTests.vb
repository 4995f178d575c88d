Imports Xunit

''' <summary>
''' File › Network Manager: the device list, the IP dialog opened on a device, the Commands menu.
''' </summary>
<Collection("Device simulator")>
Public Class NetworkManagerTests
    ''' <summary>
    ''' The one simulated device these tests watch. Its row in the device list is keyed by this MAC,
    ''' and its stored values are read and set through it.
    ''' </summary>
    Private Const MAC As String = "001BDE0A1003"
    Private Const StartupOID As String = "1.3.6.1.4.1.2680.1.1.9.2.1.0"
    Private Const ErrorCountOID As String = "1.3.6.1.4.1.2680.1.1.3.4.0"
    ''' <summary>
    ''' Shared by every test of the collection, so the simulated device keeps what one test leaves
    ''' behind. That is why each test sets the error count to 0 before it opens the window.
    ''' </summary>
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
    End Sub

    ''' <summary>
    ''' Returns the device's stored value as text, or Nothing through the null-conditional call when
    ''' the OID holds no value.
    ''' </summary>
    Private Function Stored(ByVal OID As String) As String
        Return F.Sim.Device(MAC).Snmp(OID)?.ToString()
    End Function

    <Fact>
    Public Sub DevicesListedAndTheirAddressesSet()
        Using boxes As New MessageBoxes
            Dim device = F.Sim.Device(MAC)
            ' Set before the window opens, so that the first reading the list takes is 0.
            device.Snmp(ErrorCountOID) = DeviceSimulator.SnmpValue.Int(0)
            Dim manager As New NetworkDiscovery(F.Logic)
            manager.Show()
            Try
                ' Looked up again on each call. It gives Nothing until the scan has added a row
                ' keyed by the MAC, so every wait and assert sees the current item.
                Dim row As Func(Of ListViewItem) = Function() If(manager.DevicesView.Items.ContainsKey(MAC), manager.DevicesView.Items(MAC), Nothing)
                ' Waits until the row exists and its column 4 no longer says "Timeout", that is,
                ' until the device has answered once. Each Assert after a Pump repeats the wait's
                ' condition, so a wait that runs out fails the test.
                TileFixture.Pump(Function() row() IsNot Nothing AndAlso row().SubItems(4).Text <> "Timeout")
                ' Every simulated device, not only this one, must have its own row.
                Assert.Equal(F.Sim.Devices.Count, manager.DevicesView.Items.Count)
                Assert.Equal(device.IP, row().SubItems(3).Text)
                Assert.Equal(device.SysDescr, row().SubItems(5).Text)
                ' Errors counted from the first reading on, also when that was 0.
                device.Snmp(ErrorCountOID) = DeviceSimulator.SnmpValue.Int(3)
                ' Column 7 is the Errors column; it goes from 0 to 3 only on a refresh that comes
                ' after the change.
                TileFixture.Pump(Function() row().SubItems(7).Text = "3")
                Assert.Equal("3", row().SubItems(7).Text)

                ' The handler runs on the IP dialog once the double-click opens it, so its asserts
                ' run inside the modal dialog. Ran tells afterwards whether it ran at all.
                Using ipDialog As New WhenShown(Of ManageIPDialog)(Sub(d)
                                                                          Assert.Equal(device.IP, d.CurrentIP.Text)
                                                                          d.NewStartupIP.Text = "127.0.0.44"
                                                                          d.SetStartupIPButton.PerformClick()
                                                                          Assert.Equal("Startup IP Set.", d.StatusLabel.Text)
                                                                          d.NewCurrentIP.Text = "127.0.0.14"
                                                                          d.SetCurrentIPButton.PerformClick()
                                                                          Assert.Equal("Current IP Set.", d.StatusLabel.Text)
                                                                          Assert.Equal("127.0.0.14", device.IP)
                                                                          d.NewCurrentIP.Text = "127.0.0.4"
                                                                          d.SetCurrentIPButton.PerformClick()
                                                                          d.OK_Button.PerformClick()
                                                                      End Sub)
                    ' The dialog opens for the selected row, so the row is selected before the
                    ' double-click.
                    row().Selected = True
                    DoubleClickOn(manager.DevicesView)
                    Assert.True(ipDialog.Ran)
                End Using
                Assert.Equal("127.0.0.44", Stored(StartupOID))
                Assert.Equal("127.0.0.4", device.IP)

                manager.SetAllStaticItem.PerformClick()
                TileFixture.Pump(Function() Stored(StartupOID) = "127.0.0.4")
                Assert.Equal("127.0.0.4", Stored(StartupOID))
                manager.ResetAllStaticItem.PerformClick()
                TileFixture.Pump(Function() Stored(StartupOID) = "0.0.0.0")
                Assert.Equal("0.0.0.0", Stored(StartupOID))
            Finally
                ' In Finally, so that a failed assert does not leave the window open and
                ' refreshing during later tests.
                manager.Close()
            End Try
            ' No message box came up during the whole test.
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub FailedRefreshEndsAsAGoodOne()
        Using boxes As New MessageBoxes
            Dim device = F.Sim.Device(MAC)
            device.Snmp(ErrorCountOID) = DeviceSimulator.SnmpValue.Int(0)
            Dim manager As New NetworkDiscovery(F.Logic)
            manager.Show()
            Try
                Dim row As Func(Of ListViewItem) = Function() If(manager.DevicesView.Items.ContainsKey(MAC), manager.DevicesView.Items(MAC), Nothing)
                TileFixture.Pump(Function() row() IsNot Nothing AndAlso row().SubItems(4).Text <> "Timeout")
                ' An error count that is no number fails the update of its row.
                device.Snmp(ErrorCountOID) = DeviceSimulator.SnmpValue.Text("n/a")
                ' The command makes the window busy and shows the wait cursor at once. The row
                ' update that fails on "n/a" must still end that busy state, which the cursor's
                ' return to Default shows.
                manager.ResetAllStaticItem.PerformClick()
                Assert.Equal(Cursors.WaitCursor, manager.Cursor)
                TileFixture.Pump(Function() manager.Cursor = Cursors.Default)
                Assert.Equal(Cursors.Default, manager.Cursor)
                ' With a good count again, a later refresh still updates the row. The 4 reaching
                ' column 7 shows that refreshing went on after the failure.
                device.Snmp(ErrorCountOID) = DeviceSimulator.SnmpValue.Int(4)
                TileFixture.Pump(Function() row().SubItems(7).Text = "4")
                Assert.Equal("4", row().SubItems(7).Text)
            Finally
                manager.Close()
                ' Put back in Finally, so that a failing test leaves no "n/a" or 4 in the shared
                ' device for the next test.
                device.Snmp(ErrorCountOID) = DeviceSimulator.SnmpValue.Int(0)
            End Try
            Assert.Empty(boxes.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub ACommandPickedDuringARefreshStartsNoSecondRefresh()
        Using boxes As New MessageBoxes
            Dim device = F.Sim.Device(MAC)
            device.Snmp(ErrorCountOID) = DeviceSimulator.SnmpValue.Int(0)
            Dim manager As New NetworkDiscovery(F.Logic)
            manager.Show()
            Try
                Dim row As Func(Of ListViewItem) = Function() If(manager.DevicesView.Items.ContainsKey(MAC), manager.DevicesView.Items(MAC), Nothing)
                TileFixture.Pump(Function() row() IsNot Nothing AndAlso row().SubItems(4).Text <> "Timeout")
                ' After an error count the device did not give, the Errors column shows "0" on the next
                ' refresh and the count on the one after, so it tells how many refreshes ran.
                device.Snmp(ErrorCountOID) = New DeviceSimulator.SnmpValue(DeviceSimulator.SnmpValue.Null, New Byte() {})
                TileFixture.Pump(Function() row().SubItems(7).Text = "Timeout")
                device.Snmp(ErrorCountOID) = DeviceSimulator.SnmpValue.Int(5)
                ' Per the comment below, the refresh timer is off while a refresh runs, so this
                ' waits until that refresh has started.
                TileFixture.Pump(Function() Not manager.RefreshTimer.Enabled)
                ' A command picked while that refresh runs; the window is busy until both would have read.
                manager.ResetAllStaticItem.PerformClick()
                ' Blocks the test's thread for 3 seconds without pumping events. That is long
                ' enough for the running refresh, and any second one the command might start, to
                ' have read the device.
                Threading.Thread.Sleep(3000)
                ' The timer comes back on once the window is no longer busy.
                TileFixture.Pump(Function() manager.RefreshTimer.Enabled)
                ' The first refresh after the Null reading shows "0" and a second would show "5",
                ' so "0" means the command started no refresh of its own.
                Assert.Equal("0", row().SubItems(7).Text)
            Finally
                manager.Close()
                device.Snmp(ErrorCountOID) = DeviceSimulator.SnmpValue.Int(0)
            End Try
            Assert.Empty(boxes.Texts)
        End Using
    End Sub
End Class

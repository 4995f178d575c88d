Imports Xunit

''' <summary>
''' Help › RS485 Manager and the tree's Build IC Arrays, on the simulated Iconyx units.
''' </summary>
<Collection("Device simulator")>
Public Class IconyxDialogTests
    ''' <summary>
    ''' MAC of the simulated Iconyx unit. The manager shows it as "00:1B:DE:0A:0A:21", and its last
    ''' three octets 0A, 0A and 21 go into the manager's MAC fields.
    ''' </summary>
    Private Const IconyxMAC As String = "001BDE0A0A21"
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
    End Sub

    <Fact>
    Public Sub RS485ManagerSwitchesAColumnToRS485()
        ' The device collections are built only if no earlier test on the shared fixture has built
        ' them.
        If F.Logic.SpeakerSystem Is Nothing Then F.Logic.InitializeDeviceCollections()
        Dim column = F.Sim.Device(IconyxMAC).Columns(0)
        Try
            Dim manager As New ManageRS485(F.Logic)
            ShowDriven(manager, Sub()
                                    manager.ScanButton.PerformClick()
                                    Dim found As String() = manager.NetworkDevicesDrop.Items.Cast(Of String).ToArray()
                                    ' The scan lists two network devices. This one is chosen by
                                    ' its MAC and address, and choosing it fills the last MAC
                                    ' field with "21".
                                    Assert.Equal(2, found.Length)
                                    manager.NetworkDevicesDrop.SelectedItem = found.Single(Function(d) d.StartsWith("00:1B:DE:0A:0A:21 - 127.0.0.5"))
                                    Assert.Equal("21", manager.MACoct6.Text)
                                    manager.ChangeFromNetworkButton.PerformClick()
                                    Assert.Equal("Array changed to RS485 mode.", manager.ChangeFromNetworkStatus.Text)
                                    manager.Close()
                                End Sub)
            Assert.True(column.RS485)
        Finally
            ' The column is put back in network mode even if an assertion failed, so later tests
            ' in the "Device simulator" collection find it reachable.
            column.RS485 = False
        End Try
    End Sub

    <Fact>
    Public Sub RS485ManagerSwitchesAColumnBackToTheNetworkOverTheCOMPort()
        ' With no serial port the test returns early and passes, noting the skip on the console.
        If F.RS485Port Is Nothing Then
            Console.WriteLine("No serial port on this machine (socat and the pty shim are needed): RS-485 test not run")
            Return
        End If
        If F.Logic.SpeakerSystem Is Nothing Then F.Logic.InitializeDeviceCollections()
        Dim column = F.Sim.Device(IconyxMAC).Columns(0)
        ' The column starts in RS-485 mode so the button has a mode to switch it back from.
        column.RS485 = True
        Try
            Dim manager As New ManageRS485(F.Logic)
            ShowDriven(manager, Sub()
                                    ' The port list is the machine's; the RS-485 line is a pty it does not list.
                                    manager.COMPortList.Items.Add(F.RS485Port)
                                    manager.COMPortList.SelectedItem = F.RS485Port
                                    manager.MACoct4.Text = "0A"
                                    manager.MACoct5.Text = "0A"
                                    manager.MACoct6.Text = "21"
                                    manager.ChangeFromRS485Button.PerformClick()
                                    Assert.Equal("Message to change to CalriLix sent.", manager.ChangeFromRS485Status.Text)
                                    manager.Close()
                                End Sub)
            ' The change of mode is waited for with a limit of 2. If the column is still in RS-485
            ' mode after that, the next assert fails.
            TileFixture.Pump(Function() Not column.RS485, 2)
            Assert.False(column.RS485)
            ' The program reaches the column over the network again.
            Assert.Equal(IconyxCommunication.IconyxCom.icType.icNormal, F.Logic.CommController.IconyxComm.CheckMicroControllerOnline(IconyxMAC, 0))
        Finally
            column.RS485 = False
        End Try
    End Sub

    <Fact>
    Public Sub BuildICArraysFindsTheUnits()
        ' Texts of the message boxes shown while this block runs are gathered and checked once the
        ' dialog has closed.
        Using boxes As New MessageBoxes
            Dim scan As New GroupScan(F.Logic)
            ShowDriven(scan, Sub()
                                 scan.GoButton.PerformClick()
                                 ' Go runs the scan within the click, so OK has to be enabled
                                 ' right after it.
                                 Assert.True(scan.OKButton.Enabled)
                                 scan.OKButton.PerformClick()
                             End Sub)
            ' Both units are counted: the same two that the RS485 manager's scan lists.
            Assert.Equal(2, scan.newSystem.ObjectCount)
            Assert.Equal("2", scan.Processed.Text)
            Assert.StartsWith("The software found: " & vbCrLf & vbCrLf & "2 regular column(s)/array(s).", boxes.Texts.Single())
        End Using
    End Sub
End Class

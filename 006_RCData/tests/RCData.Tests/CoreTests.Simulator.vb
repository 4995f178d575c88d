Imports Xunit

''' <summary>
''' One device simulator for the whole test run (its addresses can be bound once), with the
''' program's BusinessLogic started on it as the main window starts it. Test classes that talk to
''' devices join the "Device simulator" collection, so they run one after another.
''' </summary>
Public Class SimulatorFixture
    Implements IDisposable

    Public ReadOnly Sim As DeviceSimulator.Simulator
    Public ReadOnly Logic As BusinessLogic
    Public ReadOnly Preferences As New Prefs

    Public Sub New()
        Inventory.ParseBoxInventory(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "inventory.xml"))
        Sim = New DeviceSimulator.Simulator(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.cfg"))
        Sim.Start()
        Preferences.SNMPtimeout = 500
        Preferences.SNMPretries = 1
        Preferences.FirmwareFolder = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DSP_Firmware")
        Logic = New BusinessLogic
        Logic.InitializeComm(Preferences)
        Logic.CommController.StartComm()
    End Sub

    ''' <summary>
    ''' An amp of the simulator, connected as the network scan connects it.
    ''' </summary>
    Public Function Amp(ByVal MAC As String) As IAmp
        Return AmpFactory.CreateUnit(MAC, Logic.CommController)
    End Function

    Public Shared Sub WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 15)
        Dim until As DateTime = DateTime.Now.AddSeconds(Seconds)
        While Not Condition() And DateTime.Now < until
            Threading.Thread.Sleep(50)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Logic.Close()
        Sim.Stop()
    End Sub
End Class

<CollectionDefinition("Device simulator")>
Public Class SimulatorCollection
    Implements ICollectionFixture(Of SimulatorFixture)
End Class

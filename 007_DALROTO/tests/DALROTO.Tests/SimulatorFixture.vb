Imports System.IO
Imports Xunit

' The tests drive windows, and Mono's Windows Forms wants one at a time: no two test classes run
' at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One device simulator for the whole test run (its addresses can be bound once), with the
''' program's BusinessLogic started on it over MainPreferences, as the main window starts it. Test
''' classes that talk to devices join the "Device simulator" collection, so they run one after
''' another.
''' </summary>
Public Class SimulatorFixture
    Implements IDisposable

    Public ReadOnly Sim As DeviceSimulator.Simulator
    Public ReadOnly Logic As RCData.BusinessLogic

    Public Sub New()
        Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
        RCData.Inventory.ParseBoxInventory(Path.Combine(folder, "inventory.xml"))
        Sim = New DeviceSimulator.Simulator(Path.Combine(folder, "devices.cfg"))
        Sim.Start()
        MainPreferences.SNMPtimeout = 500
        MainPreferences.SNMPretries = 1
        Logic = New RCData.BusinessLogic
        Logic.InitializeComm(MainPreferences)
        Logic.CommController.StartComm()
        WaitFor(Function() Logic.CommController.GetDevices.Count >= Sim.Devices.Count)
    End Sub

    ''' <summary>
    ''' A device of the simulator, connected as the network scan connects it.
    ''' </summary>
    Public Function Amp(ByVal MAC As String) As RCData.IAmp
        Return RCData.AmpFactory.CreateUnit(MAC, Logic.CommController)
    End Function

    ''' <summary>
    ''' Waits, pumping the window messages, until the condition holds or the time is up.
    ''' </summary>
    Public Shared Sub WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 15)
        Dim until As DateTime = DateTime.Now.AddSeconds(Seconds)
        While Not Condition() And DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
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

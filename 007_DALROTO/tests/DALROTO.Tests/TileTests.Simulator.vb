Imports RCData
Imports Xunit

''' <summary>
''' The device simulator for the tile tests, with the program's BusinessLogic started on it as the
''' main window starts it. Test classes that talk to devices join the "Device simulator"
''' collection, so they run one after another.
''' </summary>
Public Class TileFixture
    Implements IDisposable

    Public ReadOnly Sim As DeviceSimulator.Simulator
    Public ReadOnly Logic As BusinessLogic

    Public Sub New()
        Inventory.ParseBoxInventory(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "inventory.xml"))
        Sim = New DeviceSimulator.Simulator(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.cfg"))
        Sim.Start()
        MainPreferences.SNMPtimeout = 500
        MainPreferences.SNMPretries = 1
        Logic = New BusinessLogic
        Logic.InitializeComm(MainPreferences)
        Logic.CommController.StartComm()
        GlobalFunctions.SetDirty = Sub()
                                   End Sub
    End Sub

    ''' <summary>
    ''' A tile on the canvas of a main window for a device of the simulator, set up as a device
    ''' dropped from the Network branch is: alive, in the speaker system, pulled and online.
    ''' </summary>
    Public Function AmpTile(ByVal MAC As String) As Amp
        Dim device As IAmp = AmpFactory.CreateUnit(MAC, Logic.CommController)
        ' The simulator's DSP registers start at 0; the test tone gets the values a unit leaves
        ' the factory with.
        device.SineTone.Frequency = 1000
        device.SineTone.WriteFrequency()
        device.SineTone.Gain = -20
        device.SineTone.WriteGain()
        device.PinkTone.Gain = -20
        device.PinkTone.WriteGain()
        Dim answers As New DialogAnswerer
        Dim form As New SpeakerNetForm
        form.CreateControl()
        Dim tile As New Amp(device)
        tile.myAmp.Alive = True
        tile.myAmp.Killed = False
        Dim system As New CGroup
        system.AddToGroup(tile.myAmp)
        form.SystemGrouping.Controls.Add(tile)
        tile.CreateControl()
        tile.myAmp.RegisterVariables()
        Logic.CommController.CreateSerialObject(MAC)
        Dim synced As Boolean = False
        AddHandler tile.myAmp.SyncingValEnd, Sub(ok) synced = True
        tile.myAmp.StartPullThread()
        Pump(Function() synced And tile.TinyPanel.StatLabel.Text <> "SYNCING" And Logic.CommController.SetSNMPQueueEmpty, 60)
        answers.Dispose()
        Assert.True(answers.Texts.Count = 0, String.Join(Environment.NewLine, answers.Texts))
        Return tile
    End Function

    ''' <summary>
    ''' Runs the tile's messages (device events come back through Invoke) until the condition holds.
    ''' </summary>
    Public Shared Sub Pump(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 15)
        Dim until As DateTime = DateTime.Now.AddSeconds(Seconds)
        Do
            Windows.Forms.Application.DoEvents()
            If Condition() Then Exit Do
            Threading.Thread.Sleep(20)
        Loop While DateTime.Now < until
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Logic.Close()
        Sim.Stop()
    End Sub
End Class

''' <summary>
''' Answers the message boxes and other modal dialogs the program opens while it lives, and keeps
''' their texts. It works through a timer, so the dialogs are answered while a message loop runs.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Public Answer As Windows.Forms.DialogResult
    Private WithEvents Ticker As New Windows.Forms.Timer With {.Interval = 100}

    Public Sub New(Optional ByVal Answer As Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes)
        Me.Answer = Answer
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each dialog As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
            If dialog.Modal Then
                Dim words As New List(Of String) From {dialog.Text}
                For Each field As Reflection.FieldInfo In dialog.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    If field.FieldType Is GetType(String) AndAlso field.GetValue(dialog) IsNot Nothing Then words.Add(CStr(field.GetValue(dialog)))
                Next
                Texts.Add(String.Join(" | ", words))
                dialog.DialogResult = Answer
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
        Ticker.Dispose()
    End Sub
End Class

<CollectionDefinition("Device simulator")>
Public Class TileSimulatorCollection
    Implements ICollectionFixture(Of TileFixture)
End Class

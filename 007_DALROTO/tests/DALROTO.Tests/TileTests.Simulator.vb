Imports RCData
Imports Xunit

' The tests of this project start device simulators bound to the same addresses, so their
' collections run one after another.

''' <summary>
''' The device simulator for the tile tests, with the program's BusinessLogic started on it as the
''' main window starts it, and one main window whose canvas holds the tiles. The window lives on a
''' thread of its own that runs a message loop; tests run their bodies there through OnUI. Test
''' classes that talk to devices join the "Device simulator" collection, so they run one after
''' another.
''' </summary>
Public Class TileFixture
    Implements IDisposable

    Public ReadOnly Sim As DeviceSimulator.Simulator
    ''' <summary>
    ''' The serial port on which the Iconyx columns also sit, on an RS-485 line: one end of a socat
    ''' pty pair whose other end the simulator holds. Nothing where the machine gives no serial port
    ''' (socat, and the pty shim of stubs/ preloaded so Mono opens a pty).
    ''' </summary>
    Public ReadOnly RS485Port As String
    Private ReadOnly Line As DeviceSimulator.SerialLine
    Public ReadOnly Logic As BusinessLogic
    Public Window As SpeakerNetForm
    ''' <summary>
    ''' Closes the message boxes that come up on the window's thread and that no answerer of a test
    ''' takes, and keeps their texts, so no test hangs on one.
    ''' </summary>
    Public Unasked As DialogAnswerer
    Private ReadOnly UIThread As Threading.Thread
    Private Closing As Boolean
    ''' <summary>The test body last handed to the window's thread.</summary>
    Private Running As IAsyncResult

    Public Sub New()
        Inventory.ParseBoxInventory(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "inventory.xml"))
        Sim = New DeviceSimulator.Simulator(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.cfg"))
        Line = DeviceSimulator.SerialLine.Open()
        If Line IsNot Nothing Then
            RS485Port = Line.Host
            Sim.SerialPath = Line.Bus
        End If
        Sim.Start()
        ' Shorter than the program's 3 s and three retries, so that tests of a unit that is away end
        ' sooner, but with room for a busy machine: a read lost there fails the test's read-back.
        MainPreferences.SNMPtimeout = 1000
        MainPreferences.SNMPretries = 2
        Logic = New BusinessLogic
        Logic.InitializeComm(MainPreferences)
        Logic.CommController.StartComm()
        GlobalFunctions.SetDirty = Sub()
                                   End Sub
        ' As the program's start adds it.
        Windows.Forms.Application.AddMessageFilter(New UpDownInput)
        Dim ready As New Threading.ManualResetEvent(False)
        UIThread = New Threading.Thread(Sub()
                                            Window = New SpeakerNetForm
                                            ' Reading the handle creates it, so the window takes Invoke calls unshown.
                                            Dim handle As IntPtr = Window.Handle
                                            ' A test's own answerer takes a box at once; this one waits first.
                                            Unasked = New DialogAnswerer(Windows.Forms.DialogResult.Cancel, Patience:=2000)
                                            ready.Set()
                                            ' Mono's ExitThread does not end a message loop that has no main form, so
                                            ' the thread runs its messages itself until Dispose.
                                            Do Until Closing
                                                Windows.Forms.Application.DoEvents()
                                                Threading.Thread.Sleep(10)
                                            Loop
                                            Unasked.Dispose()
                                        End Sub)
        UIThread.IsBackground = True
        UIThread.Start()
        If Not ready.WaitOne(TimeSpan.FromMinutes(1)) Then Throw New TimeoutException("The main window did not start.")
    End Sub

    ''' <summary>
    ''' Runs a test's body on the window's thread. A message box the program shows meanwhile is
    ''' answered with Yes and fails the test, unless the body expects dialogs and answers them
    ''' itself; one that its answerers leave open is closed and fails the test too. A body that
    ''' does not end within five minutes fails its test, and the tests after it fail at once.
    ''' </summary>
    Public Sub OnUI(ByVal Body As Action, Optional ByVal ExpectDialogs As Boolean = False)
        Assert.True(Running Is Nothing OrElse Running.IsCompleted, "The window's thread is still held by an earlier test.")
        Dim failure As Exception = Nothing
        Running = Window.BeginInvoke(New Action(Sub()
                                                    Dim before As Integer = Unasked.Texts.Count
                                                    ' What the body's workers post comes back to this thread, as on the program's
                                                    ' window thread; a control made meanwhile keeps that context.
                                                    Threading.SynchronizationContext.SetSynchronizationContext(New WindowContext(Window))
                                                    WindowsFormsSynchronizationContext.AutoInstall = False
                                                    Try
                                                        If ExpectDialogs Then
                                                            Body()
                                                        Else
                                                            Using answers As New DialogAnswerer
                                                                Body()
                                                                Assert.True(answers.Texts.Count = 0, String.Join(Environment.NewLine, answers.Texts))
                                                            End Using
                                                        End If
                                                        Assert.True(Unasked.Texts.Count = before, "Unasked: " & String.Join(Environment.NewLine, Unasked.Texts.Skip(before)))
                                                    Catch ex As Exception
                                                        failure = ex
                                                    Finally
                                                        WindowsFormsSynchronizationContext.AutoInstall = True
                                                    End Try
                                                End Sub))
        Assert.True(Running.AsyncWaitHandle.WaitOne(TimeSpan.FromMinutes(5)), "The test's body did not end within five minutes.")
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>
    ''' Raises an event of a panel as the panel does when the user acts on a control that only
    ''' reports changes made with the focus on it.
    ''' </summary>
    Public Shared Sub Raise(ByVal Source As Object, ByVal EventName As String, ParamArray Args() As Object)
        Dim type As Type = Source.GetType
        Dim field As Reflection.FieldInfo = Nothing
        While field Is Nothing
            field = type.GetField(EventName & "Event", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            type = type.BaseType
        End While
        Dim handlers As [Delegate] = CType(field.GetValue(Source), [Delegate])
        If handlers IsNot Nothing Then handlers.DynamicInvoke(Args)
    End Sub

    ''' <summary>
    ''' Selects a tab of the big view; the tab builds its panel as on a click.
    ''' </summary>
    Public Shared Sub OpenTab(ByVal Tile As Amp, ByVal Tab As Windows.Forms.TabPage)
        OpenTab(Tile.BigPanel, Tab)
    End Sub

    Public Shared Sub OpenTab(ByVal Panel As BigAmpPanel, ByVal Tab As Windows.Forms.TabPage)
        Panel.MainTabs.SelectedTab = Tab
        Panel.TriggerTabSelect()
    End Sub

    ''' <summary>
    ''' A group tile over the given amp tiles, on the canvas as the main window adds a new group.
    ''' </summary>
    Public Function GroupTile(ByVal Name As String, ParamArray Members() As Amp) As Group
        Dim model As New CGroup(Name)
        For Each member As Amp In Members
            If member.myAmp.Parent IsNot Nothing Then member.myAmp.Parent.DelFromGroup(member.myAmp)
            model.AddToGroup(member.myAmp)
        Next
        Dim system As New CGroup("Speaker System")
        system.AddToGroup(model)
        Dim tile As New Group(model)
        Window.SystemGrouping.Controls.Add(tile)
        Dim tileHandle As IntPtr = tile.Handle
        ' The main window shows a new group's state as it finds it in the members.
        model.CheckPowerStatus()
        tile.UpdatePowerLEDs()
        Return tile
    End Function

    ''' <summary>
    ''' A source tile for a CalriLix source of the simulator, as the main window adds one.
    ''' </summary>
    Public Function SourceTile(ByVal MAC As String) As Source
        Dim tile As New Source(New CSource(MAC, Logic.CommController))
        Window.SystemGrouping.Controls.Add(tile)
        Dim tileHandle As IntPtr = tile.Handle
        Return tile
    End Function

    ''' <summary>
    ''' A unit of the simulator, connected as the network scan connects it.
    ''' </summary>
    Public Function Unit(ByVal MAC As String) As IAmp
        Return AmpFactory.CreateUnit(MAC, Logic.CommController)
    End Function

    ''' <summary>
    ''' A tile on the canvas of the main window for a device of the simulator, set up as a device
    ''' dropped from the Network branch is: alive, in the speaker system, registered and pulled.
    ''' </summary>
    Public Function AmpTile(ByVal MAC As String, Optional ByVal System As IGroup = Nothing) As Amp
        Dim answers As New DialogAnswerer
        Dim tile As New Amp(Unit(MAC))
        tile.myAmp.Alive = True
        tile.myAmp.Killed = False
        If System Is Nothing Then System = New CGroup
        System.AddToGroup(tile.myAmp)
        Window.SystemGrouping.Controls.Add(tile)
        Dim tileHandle As IntPtr = tile.Handle
        tile.myAmp.RegisterVariables()
        Logic.CommController.CreateSerialObject(MAC)
        ' The tile shows the unit's power and mutes as its microcontroller last reported them, so an
        ' amp reports them first, as after the program's first serial poll.
        If Not TypeOf tile.myAmp Is IIconyx Then
            AskState(tile.myAmp, 30)
        End If
        Dim synced As Boolean = False
        Dim answered As Boolean = False
        ' The pull ends by asking for the unit's status, and the tile's unit rereads its delay from the
        ' device when the answer comes (CalcMaxDelay, on the serial thread): a delay set before then
        ' could be read back over with the one the device still held. This handler runs after the
        ' unit's own.
        Dim status As CommController.SerialDataReceivedEventHandler = Sub(From, Data)
                                                                          If synced And From = MAC And Data.Length > 1 AndAlso Data(1) = &HA Then answered = True
                                                                      End Sub
        AddHandler Logic.CommController.SerialDataReceived, status
        AddHandler tile.myAmp.SyncingValEnd, Sub(ok) synced = True
        tile.myAmp.StartPullThread()
        ' An Iconyx unit's first pull reads its ten preset slots, 8 reads each with the column's ADC
        ' paused once for them all, about 15 s with the rest of the pull. An amp's takes about a
        ' second.
        Pump(Function() synced And tile.TinyPanel.StatLabel.Text <> "SYNCING" And Logic.CommController.SetSNMPQueueEmpty, If(TypeOf tile.myAmp Is IIconyx, 150, 30))
        Assert.True(synced, "The unit did not finish syncing.")
        Pump(Function() answered, 3)
        RemoveHandler Logic.CommController.SerialDataReceived, status
        answers.Dispose()
        Assert.True(answers.Texts.Count = 0, String.Join(Environment.NewLine, answers.Texts))
        Return tile
    End Function

    ''' <summary>
    ''' Asks the unit for its status report once a second, as the program's serial poll does, until
    ''' its microcontroller's version is known. A failure tells how many serial frames came from it.
    ''' </summary>
    Public Shared Sub AskState(ByVal Device As IAmp, ByVal Seconds As Integer)
        Dim asked As DateTime = DateTime.MinValue
        Dim frames As Integer = 0
        Dim count As CommController.SerialDataReceivedEventHandler = Sub(MAC, Data)
                                                                         If MAC = Device.MACAddress(0) Then Threading.Interlocked.Increment(frames)
                                                                     End Sub
        AddHandler Device.CommController.SerialDataReceived, count
        Pump(Function()
                 If DateTime.Now > asked.AddSeconds(1) Then
                     Device.SendStateReq()
                     asked = DateTime.Now
                 End If
                 Return Device.MicroCversion <> ""
             End Function, Seconds)
        RemoveHandler Device.CommController.SerialDataReceived, count
        Assert.True(Device.MicroCversion <> "", "The unit did not report its status; serial frames from it: " & frames)
    End Sub

    ''' <summary>
    ''' Takes every tile off the canvas and disposes it, as deleting them does.
    ''' </summary>
    Public Sub ClearCanvas()
        OnUI(Sub()
                 For Each tile As SystemGroupItem In Window.SystemGrouping.Controls.OfType(Of SystemGroupItem).ToList
                     ' An Invoke that a device thread (the serial one) posted to the tile runs before the
                     ' tile's window goes: Mono drops it with the window, and the poster waits forever.
                     Windows.Forms.Application.DoEvents()
                     Window.SystemGrouping.Controls.Remove(tile)
                     tile.Dispose()
                     ' As DeleteAmpUI: the unit outlives its tile, and its events no longer reach it.
                     If TypeOf tile Is Amp Then DirectCast(tile, Amp).myAmp = Nothing
                 Next
             End Sub)
    End Sub

    ''' <summary>
    ''' Runs the window's messages (device events come back through Invoke) until the condition
    ''' holds.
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
        Window.BeginInvoke(New Action(Sub()
                                          Window.Dispose()
                                          Closing = True
                                      End Sub))
        UIThread.Join(TimeSpan.FromSeconds(30))
        Logic.Close()
        Sim.Stop()
        If Line IsNot Nothing Then Line.Dispose()
    End Sub
End Class

''' <summary>
''' The context of the window's thread, as the program's window thread has one: what a worker posts
''' there (its progress, its end) runs on that thread. Mono's WindowsFormsSynchronizationContext
''' posts through one control of the process, made on the thread that made the first control, and
''' a control made on a thread installs one there unless AutoInstall is off.
''' </summary>
Public Class WindowContext
    Inherits Threading.SynchronizationContext

    Private ReadOnly Window As Windows.Forms.Control

    Public Sub New(ByVal Window As Windows.Forms.Control)
        Me.Window = Window
    End Sub

    Public Overrides Sub Post(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
        Window.BeginInvoke(d, state)
    End Sub

    Public Overrides Sub Send(ByVal d As Threading.SendOrPostCallback, ByVal state As Object)
        Window.Invoke(d, state)
    End Sub

    Public Overrides Function CreateCopy() As Threading.SynchronizationContext
        Return Me
    End Function
End Class

''' <summary>
''' Answers the message boxes and other modal dialogs the program opens on this thread while it
''' lives, and keeps their texts; other threads' forms are left alone (see Workers), and so are the
''' progress windows, which close when their work ends. It works through a timer, so the dialogs
''' are answered while a message loop runs.
''' </summary>
Public Class DialogAnswerer
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Public Answer As Windows.Forms.DialogResult
    ''' <summary>
    ''' When set, only message boxes are answered, once they have been open this many milliseconds.
    ''' </summary>
    Private ReadOnly Patience As Integer
    Private ReadOnly Seen As New Dictionary(Of Windows.Forms.Form, DateTime)
    ''' <summary>Dialogs answered that have not closed yet: a tick before one closes leaves it be.</summary>
    Private ReadOnly Answered As New HashSet(Of Windows.Forms.Form)
    Private WithEvents Ticker As New Windows.Forms.Timer With {.Interval = 100}

    Public Sub New(Optional ByVal Answer As Windows.Forms.DialogResult = Windows.Forms.DialogResult.Yes, Optional ByVal Patience As Integer = 0)
        Me.Answer = Answer
        Me.Patience = Patience
        Ticker.Start()
    End Sub

    ''' <summary>
    ''' The file a file dialog is given: its name is typed in and the dialog's Open or Save pressed.
    ''' </summary>
    Public FileName As String

    ''' <summary>
    ''' When set, the message boxes that the program's workers show on their own threads are answered
    ''' too.
    ''' </summary>
    Public Workers As Boolean

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        Answered.RemoveWhere(Function(f) Not f.Visible)
        For Each dialog As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList
            ' A progress window closes itself when its work ends.
            If TypeOf dialog Is DownUpProgress OrElse Answered.Contains(dialog) Then Continue For
            If dialog.InvokeRequired AndAlso Not (Workers AndAlso dialog.GetType.Name.StartsWith("MessageBox")) Then Continue For
            If Patience > 0 Then
                If Not dialog.GetType.Name.StartsWith("MessageBox") Then Continue For
                If Not Seen.ContainsKey(dialog) Then Seen(dialog) = DateTime.Now
                If DateTime.Now < Seen(dialog).AddMilliseconds(Patience) Then Continue For
                Seen.Remove(dialog)
            End If
            If dialog.Visible And FileName IsNot Nothing And dialog.GetType.DeclaringType Is GetType(Windows.Forms.CommonDialog) Then
                Dim boxes As List(Of Windows.Forms.Control) = AllControls(dialog)
                boxes.OfType(Of Windows.Forms.ComboBox).First(Function(c) c.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown).Text = FileName
                Answered.Add(dialog)
                boxes.OfType(Of Windows.Forms.Button).First(Function(b) b.Text.Replace("&", "") = "Open" Or b.Text.Replace("&", "") = "Save").PerformClick()
            ElseIf dialog.Modal Then
                Dim words As New List(Of String) From {dialog.Text}
                For Each field As Reflection.FieldInfo In dialog.GetType.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                    If field.FieldType Is GetType(String) AndAlso field.GetValue(dialog) IsNot Nothing Then words.Add(CStr(field.GetValue(dialog)))
                Next
                Texts.Add(String.Join(" | ", words))
                Answered.Add(dialog)
                Dim box As Windows.Forms.Form = dialog
                If dialog.InvokeRequired Then dialog.BeginInvoke(New Action(Sub() box.DialogResult = Answer)) Else dialog.DialogResult = Answer
            End If
        Next
    End Sub

    Private Shared Function AllControls(ByVal Parent As Windows.Forms.Control) As List(Of Windows.Forms.Control)
        Dim found As New List(Of Windows.Forms.Control)
        For Each child As Windows.Forms.Control In Parent.Controls
            found.Add(child)
            found.AddRange(AllControls(child))
        Next
        Return found
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Stop()
        Ticker.Dispose()
    End Sub
End Class

<CollectionDefinition("Device simulator")>
Public Class TileSimulatorCollection
    Implements ICollectionFixture(Of TileFixture)
End Class

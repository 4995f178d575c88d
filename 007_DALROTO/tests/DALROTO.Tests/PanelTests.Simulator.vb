Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The device simulator and the program's communication, started as the main window starts them,
''' and a canvas on a shown window where the tiles are put as the main window puts them. Test
''' classes that talk to devices join the "DALROTO devices" collection and run one after another.
''' </summary>
Public Class PanelFixture
    Implements IDisposable

    Public ReadOnly Sim As DeviceSimulator.Simulator
    Public ReadOnly Logic As New RCData.BusinessLogic
    Public ReadOnly Window As New Form With {.Size = New Drawing.Size(1000, 800)}
    Public ReadOnly Canvas As New SystemGroupCustomContainerControl With {.Dock = DockStyle.Fill}
    Public ProjectChanged As Boolean
    Private ReadOnly Units As New List(Of RCData.IAmp)
    ''' <summary>
    ''' The messages and other modal dialogs the program put up during a test unasked: a watcher
    ''' on the test's thread closes them, so that a job that fails fails its test instead of
    ''' leaving the run waiting on a modal box.
    ''' </summary>
    Public ReadOnly Messages As New List(Of String)
    Private Watcher As Timer
    ' The button Answering presses; the dialogs that have it are Answering's.
    Private Answered As String
    ' What the fixture changes of the program's shared state, to be put back.
    Private ReadOnly OldSetDirty As SetDirtyDelegate = SetDirty
    Private ReadOnly OldWarnings As Boolean() = {MainPreferences.GroupWarnDisabled, MainPreferences.BeamSteerWarnDisable}

    Public Sub New()
        RCData.Inventory.ParseBoxInventory(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "inventory.xml"))
        Sim = New DeviceSimulator.Simulator(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.cfg"))
        Sim.Start()
        ' The main window marks its project changed when a tile reports an edit.
        SetDirty = Sub() ProjectChanged = True
        ' No modal warnings: the tests act as a user who has turned them off.
        MainPreferences.GroupWarnDisabled = True
        MainPreferences.BeamSteerWarnDisable = True
        MainPreferences.SNMPtimeout = 500
        MainPreferences.SNMPretries = 1
        Logic.InitializeComm(MainPreferences)
        Logic.CommController.StartComm()
        Logic.InitializeDeviceCollections()
        Window.Controls.Add(Canvas)
        Window.Show()
    End Sub

    ''' <summary>
    ''' Each test starts on an empty canvas, as after deleting the tiles of the one before.
    ''' </summary>
    Public Sub ClearCanvas()
        For Each Old As SystemGroupItem In Canvas.Controls.OfType(Of SystemGroupItem).ToList
            Canvas.Controls.Remove(Old)
            Old.Dispose()
        Next
        ' The units stop polling their devices.
        For Each Unit As RCData.IAmp In Units
            Unit.Dispose()
        Next
        Units.Clear()
        Logic.InitializeDeviceCollections()
        EndTest()
        Messages.Clear()
        Watcher = New Timer With {.Interval = 500}
        AddHandler Watcher.Tick, AddressOf CloseMessages
        Watcher.Start()
    End Sub

    ''' <summary>
    ''' Ends a test: the watcher stops, Messages holds what it closed, engineering mode is off.
    ''' </summary>
    Public Sub EndTest()
        Engineering = False
        If Watcher Is Nothing Then Exit Sub
        Watcher.Dispose()
        Watcher = Nothing
    End Sub

    Private Sub CloseMessages(ByVal sender As Object, ByVal e As EventArgs)
        ' Only the forms of this thread: other threads' forms belong to other tests' windows.
        For Each Box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) Not f.InvokeRequired AndAlso f.Visible AndAlso f.Modal).ToList
            If Answered IsNot Nothing AndAlso Descendants(Box).OfType(Of Button).Any(Function(b) b.Text.Replace("&", "") = Answered) Then Continue For
            Dim Text As Reflection.FieldInfo = Box.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
            Messages.Add(If(Text Is Nothing, Box.Text, CStr(Text.GetValue(Box))))
            Box.Close()
        Next
    End Sub

    ''' <summary>
    ''' A tile for one simulated amp or column on the canvas, shown big with the given tab open.
    ''' </summary>
    Public Function OpenTab(ByVal MAC As String, ByVal Tab As Func(Of BigAmpPanel, TabPage), Optional ByVal EngineeringMode As Boolean = False) As Amp
        ' The crossover and engineering tabs are there in engineering mode only.
        Engineering = EngineeringMode
        Dim Unit As RCData.IAmp = NewUnit(MAC)
        Logic.SpeakerSystem.AddToGroup(Unit)
        Dim Tile As New Amp(Unit)
        Canvas.Controls.Add(Tile)
        Tile.SetForBig()
        Tile.BigPanel.MainTabs.SelectedTab = Tab(Tile.BigPanel)
        Window.Activate()
        Application.DoEvents()
        Return Tile
    End Function

    ''' <summary>
    ''' A unit of the program's model for a simulated device, as the network scan connects it.
    ''' </summary>
    Private Function NewUnit(ByVal MAC As String) As RCData.IAmp
        WaitFor(Function() Logic.CommController.DeviceOnline(MAC))
        Dim Unit As RCData.IAmp = RCData.AmpFactory.CreateUnit(MAC, Logic.CommController)
        ' The pass and all-pass filters show what the device holds, read as the pull at the drop
        ' reads them: the program gives the pass filters no start frequency.
        Dim Passes As New List(Of RCData.CPass) From {Unit.UserHighPass, Unit.UserLowPass, Unit.LFHighPass, Unit.LFLowPass, Unit.MFHighPass, Unit.MFLowPass, Unit.HFHighPass}
        If TypeOf Unit Is RCData.CPx1v200 Then Passes.AddRange({CType(Unit, RCData.CPx1v200).LFLimitLowPass, CType(Unit, RCData.CPx1v200).MFLimitHighPass})
        For Each Pass As RCData.CPass In Passes
            If Pass IsNot Nothing Then Pass.ReadAllValues()
        Next
        For Each AllPass As RCData.IAllPass In Unit.AllPassFilters
            AllPass.ReadAllValues()
        Next
        ' The tile shows the unit's state once its microcontroller has reported it, as after the
        ' program's first serial poll.
        Unit.CheckSerial()
        WaitFor(Function() Unit.PowerOn)
        Units.Add(Unit)
        Return Unit
    End Function

    ''' <summary>
    ''' What a user does: the control gets the focus, then its value changes.
    ''' </summary>
    Public Shared Sub UserSets(ByVal Box As NumericUpDown, ByVal Value As Decimal)
        Box.Focus()
        Box.Value = Value
    End Sub

    Public Shared Sub UserClicks(ByVal Button As Control)
        Button.Focus()
        Button.GetType.GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Button, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' A click gives the button the focus, then checks it (Mono checks a radio button that gets
    ''' the focus from code at once, before it counts as focused).
    ''' </summary>
    Public Shared Sub UserClicks(ByVal Radio As RadioButton)
        Radio.AutoCheck = False
        Radio.Focus()
        Radio.AutoCheck = True
        Radio.PerformClick()
    End Sub

    ''' <summary>
    ''' Answers the dialogs the program opens while Act runs, as a user would: Fill fills the
    ''' dialog in, then the button with this text is pressed.
    ''' </summary>
    Public Sub Answering(ByVal ButtonText As String, ByVal Act As Action, Optional ByVal Fill As Action(Of Form) = Nothing)
        Dim Answerer As New Timer With {.Interval = 200}
        AddHandler Answerer.Tick, Sub()
                                      For Each Dialog As Form In Application.OpenForms.Cast(Of Form).ToList
                                          If Dialog Is Window Or Dialog.InvokeRequired OrElse Not Dialog.Visible Then Continue For
                                          Dim Answer As Button = Descendants(Dialog).OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = ButtonText)
                                          If Answer Is Nothing Then Continue For
                                          If Fill IsNot Nothing Then Fill(Dialog)
                                          Answer.PerformClick()
                                      Next
                                  End Sub
        Answerer.Start()
        Answered = ButtonText
        Try
            Act()
        Finally
            Answerer.Dispose()
            Answered = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Types a path into the file name box of a file dialog.
    ''' </summary>
    Public Shared Sub TypeFileName(ByVal Dialog As Form, ByVal Path As String)
        Dialog.Controls.OfType(Of ComboBox).First(Function(Box) Box.DropDownStyle = ComboBoxStyle.DropDown).Text = Path
    End Sub

    Private Shared Function Descendants(ByVal Parent As Control) As IEnumerable(Of Control)
        Return Parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(Descendants(c)))
    End Function

    ''' <summary>
    ''' The value the simulated device holds at the DSP register of an offset.
    ''' </summary>
    Public Function DeviceValue(ByVal Unit As RCData.IAmp, ByVal Offset As String) As String
        Sent()
        Dim Value As String = Nothing
        Unit.getVar(Value, Offset)
        Return Value
    End Function

    ''' <summary>
    ''' The program queues its SNMP writes: this waits until they have gone to the devices.
    ''' </summary>
    Public Sub Sent()
        WaitFor(Function() Logic.CommController.SetSNMPQueueEmpty())
    End Sub

    Public Shared Sub WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 15)
        Dim Until As DateTime = DateTime.Now.AddSeconds(Seconds)
        While Not Condition() And DateTime.Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(50)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EndTest()
        Window.Close()
        Logic.Close()
        Sim.Stop()
        SetDirty = OldSetDirty
        MainPreferences.GroupWarnDisabled = OldWarnings(0)
        MainPreferences.BeamSteerWarnDisable = OldWarnings(1)
    End Sub
End Class

<CollectionDefinition("DALROTO devices")>
Public Class PanelCollection
    Implements ICollectionFixture(Of PanelFixture)
End Class

Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Xunit
Imports Res = DALROTO.My.Resources.Resources

''' <summary>
''' The program as it starts: the device simulator, then SpeakerNetForm with its own message loop
''' (as My.Application runs it) on a UI thread. Tests act on the window through Ui/BeginUi and
''' answer its modal boxes with Answer.
''' </summary>
Public Class MainWindowFixture
    Implements IDisposable

    ''' <summary>
    ''' Started in the constructor before the window exists, so the window's first scan can find the
    ''' simulated devices; the Finally in Dispose stops it even when closing the window fails.
    ''' </summary>
    Public ReadOnly Sim As DeviceSimulator.Simulator
    ''' <summary>
    ''' Assigned inside the UI thread's lambda, which is why it cannot be ReadOnly. Other threads
    ''' may use it only after the constructor has seen the Shown event, because BeginInvoke needs
    ''' the form's handle.
    ''' </summary>
    Public Form As SpeakerNetForm
    ''' <summary>
    ''' An STA background thread whose message loop owns the window and every box it opens. Dispose
    ''' joins it, and aborts it as a last resort.
    ''' </summary>
    Private ReadOnly UiThread As Thread
    ''' <summary>Modal boxes of the window's thread that no test answered, closed by the fixture.</summary>
    Private ReadOnly Unasked As New List(Of String)
    ''' <summary>
    ''' Records when CloseBoxes first saw each open modal box. Only the window's thread touches it,
    ''' from the timer tick and from Unanswered through Ui, so it needs no lock; Unasked does need
    ''' one because the test thread reads it.
    ''' </summary>
    Private ReadOnly Seen As New Dictionary(Of Form, DateTime)

    ''' <summary>
    ''' The order matters: the simulator must answer before the window scans, the inventory must be
    ''' in place before the window reads it, and Ui calls must wait until the form's handle and
    ''' message loop exist.
    ''' </summary>
    Public Sub New()
        ' devices.cfg is read from the test assembly's folder and describes the simulated units
        ' that every test here finds on the network.
        Sim = New DeviceSimulator.Simulator(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "devices.cfg"))
        Sim.Start()
        ' The program reads its files beside the executable, which here is the test host.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "inventory.xml"), Path.Combine(Application.StartupPath, "inventory.xml"), True)
        ' The Shown handler sets this event on the UI thread, and the constructor blocks on it.
        ' Form is therefore assigned and its loop running before any test calls Ui or BeginUi.
        Dim shown As New ManualResetEvent(False)
        ' The form is created on the new thread so that thread owns its handle;
        ' Application.OpenForms filtered by InvokeRequired later tells this thread's forms apart
        ' from others.
        UiThread = New Thread(Sub()
                                  Form = New SpeakerNetForm
                                  AddHandler Form.Shown, Sub() shown.Set()
                                  ' A box left open 30 s is closed, so a test that did not expect it fails instead of hanging.
                                  ' (Add New Speaker(s) stays open about 11 s while a virtual IC48 asks its six columns
                                  ' for their versions, 1.5 s each.)
                                  Using watch As New System.Windows.Forms.Timer With {.Interval = 250}
                                      ' A WinForms timer raises Tick on the thread that runs the
                                      ' loop, so CloseBoxes runs there every 250 ms. A box is
                                      ' closed on the first tick that finds it open for 30 s or
                                      ' more.
                                      AddHandler watch.Tick, Sub() CloseBoxes(TimeSpan.FromSeconds(30))
                                      watch.Start()
                                      ' Application.Run blocks until the main form closes. Only
                                      ' then does the Using dispose the watch timer, so the timer
                                      ' runs for the program's whole life.
                                      Application.Run(Form)
                                  End Using
                              End Sub)
        ' WinForms expects an STA thread for its dialogs, drag and drop and clipboard, and the
        ' apartment must be set before Start.
        UiThread.SetApartmentState(ApartmentState.STA)
        ' As a background thread it cannot keep the test process alive if the window never closes.
        UiThread.IsBackground = True
        UiThread.Start()
        ' Three minutes covers the program's start-up; a TimeoutException here fails the whole
        ' collection instead of letting it hang.
        If Not shown.WaitOne(TimeSpan.FromMinutes(3)) Then Throw New TimeoutException("the main window was not shown")
        ' The window has listed the simulator's devices.
        WaitFor(Function() Ui(Function() If(Form.SystemView.Nodes("Network")?.Nodes.Count, 0)) >= Sim.Devices.Count)
    End Sub

    ''' <summary>Runs f on the window's thread, for at most a minute; an exception there is thrown here.</summary>
    Public Function Ui(Of T)(ByVal f As Func(Of T)) As T
        ' Both variables are written on the window's thread by the queued lambda and read here
        ' only after its wait handle has signalled.
        Dim result As T, failure As Exception = Nothing
        ' BeginInvoke is used instead of Invoke so the caller can give up after a minute. The
        ' delegate catches its own exception, so the failure never reaches the window's message
        ' loop.
        Dim done As IAsyncResult = Form.BeginInvoke(New Action(Sub()
                                                                   Try
                                                                       result = f()
                                                                   Catch ex As Exception
                                                                       ' The exception is kept and not rethrown on the
                                                                       ' window's thread, where it would end the message
                                                                       ' loop or go to the program's own handler.
                                                                       failure = ex
                                                                   End Try
                                                               End Sub))
        ' On a timeout the queued call is not withdrawn, so it may still run later, once the
        ' window's thread is free.
        If Not done.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(60)) Then Throw New TimeoutException("the window's thread is busy")
        ' ExceptionDispatchInfo rethrows on the test thread with the original stack, so an
        ' assertion failing inside f reports the line in the test lambda.
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
        Return result
    End Function

    ''' <summary>
    ''' Wraps the action in a function that returns a dummy True, so actions get the same one-minute
    ''' limit and the same rethrow as functions.
    ''' </summary>
    Public Sub Ui(ByVal a As Action)
        Ui(Function()
               a()
               Return True
           End Function)
    End Sub

    ''' <summary>Starts an action that opens a modal box, without waiting for it.</summary>
    Public Sub BeginUi(ByVal a As Action)
        ' Returns at once and carries no exception back. It is meant for clicks that open a modal
        ' box, since the box's own loop runs inside that click and would make Ui wait until the
        ' box closed; the test then uses Dialog or Answer.
        Form.BeginInvoke(a)
    End Sub

    ''' <summary>
    ''' Polls every 100 ms until the deadline and then checks once more, so a condition that becomes
    ''' true at the last moment still counts. It returns False rather than throwing, so callers
    ''' either assert on it or ignore it. With Seconds = 5 it makes about 50 checks.
    ''' </summary>
    Public Shared Function WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Seconds As Integer = 30) As Boolean
        Dim until As DateTime = DateTime.Now.AddSeconds(Seconds)
        While DateTime.Now < until
            If Condition() Then Return True
            Thread.Sleep(100)
        End While
        Return Condition()
    End Function

    ''' <summary>An open window of the window's thread other than the main one, of type T (any type when T is Form).</summary>
    Public Function Dialog(Of T As Form)(Optional ByVal Seconds As Integer = 30) As T
        ' Holds whatever the last poll found, so the result is Nothing when no such window showed
        ' within Seconds.
        Dim found As T = Nothing
        WaitFor(Function()
                    ' Each poll is its own Ui call, so OpenForms is read on the window's thread.
                    ' Not InvokeRequired keeps only forms owned by that thread, and the main form
                    ' is excluded.
                    found = Ui(Function() Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) Not f.InvokeRequired AndAlso f IsNot Form AndAlso f.Visible))
                    Return found IsNot Nothing
                End Function, Seconds)
        Return found
    End Function

    ''' <summary>The modal boxes of the window's thread (never another thread's), the newest first.</summary>
    Private Function Boxes() As List(Of Form)
        ' Only visible modal forms of the window's thread count, so the main window and modeless
        ' tool windows are never answered or closed. The list is reversed so Answer tries the
        ' last-listed box first, and it is copied so that closing a box cannot change an
        ' enumeration still in use.
        Return Application.OpenForms.Cast(Of Form)().Where(Function(f) Not f.InvokeRequired AndAlso f IsNot Form AndAlso f.Visible AndAlso f.Modal).Reverse().ToList()
    End Function

    ''' <summary>
    ''' When the box's type declares a private msgbox_text field, the message is read from it. Any
    ''' other form falls back to its title, which is what Answer's Containing and the reports of
    ''' unanswered boxes then match.
    ''' </summary>
    Private Shared Function BoxText(ByVal Box As Form) As String
        Dim text As FieldInfo = Box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Return If(text Is Nothing, Box.Text, CStr(text.GetValue(Box)))
    End Function

    ''' <summary>Clicks the button with this text on the newest open box showing Containing; False when none shows one.</summary>
    Public Function Answer(ByVal ButtonText As String, Optional ByVal Seconds As Integer = 30, Optional ByVal Containing As String = "") As Boolean
        ' Each poll is a whole Ui call, and the method returns True as soon as one box has been
        ' clicked. An empty Containing matches every box, because String.Contains("") is True.
        Return WaitFor(Function() Ui(Function()
                                         For Each f As Form In Boxes()
                                             ' The button is matched by the start of its text once
                                             ' any & mnemonic marks are removed, so "Yes" finds
                                             ' "&Yes" and "Upload" finds a button whose text
                                             ' begins with it.
                                             Dim b As Button = FindButton(f, ButtonText)
                                             If b IsNot Nothing AndAlso BoxText(f).Contains(Containing) Then
                                                 ' Only the first matching box is clicked; any other
                                                 ' open boxes stay as they are until a later Answer
                                                 ' or CloseBoxes.
                                                 b.PerformClick()
                                                 Return True
                                             End If
                                         Next
                                         Return False
                                     End Function), Seconds)
    End Function

    ''' <summary>Closes the boxes open longer than After and keeps their texts (on the window's thread).</summary>
    Private Sub CloseBoxes(ByVal After As TimeSpan)
        ' Runs on the window's thread only, either from the timer or from Unanswered through Ui,
        ' so the snapshot of boxes stays valid for the whole pass.
        Dim open As List(Of Form) = Boxes()
        ' Boxes that have closed are forgotten so Seen does not grow. ToList is needed because
        ' removing from Seen while enumerating its own keys would throw.
        For Each gone As Form In Seen.Keys.Except(open).ToList()
            Seen.Remove(gone)
        Next
        For Each f As Form In open
            ' The first sighting starts the clock, so with After = 30 s a box shown just after a
            ' tick is closed on the first tick at least 30 s after that.
            If Not Seen.ContainsKey(f) Then Seen(f) = DateTime.Now
            ' With TimeSpan.Zero, as Unanswered passes, every box still open is closed on this
            ' pass.
            If DateTime.Now - Seen(f) < After Then Continue For
            SyncLock Unasked
                ' The type and text are kept before closing, so a test's Dispose can name the box
                ' it failed to answer.
                Unasked.Add(f.GetType().Name & ": " & BoxText(f))
            End SyncLock
            ' Setting DialogResult on a modal form ends its modal loop. Every box gets Cancel,
            ' whatever buttons it has.
            f.DialogResult = DialogResult.Cancel
        Next
    End Sub

    ''' <summary>The boxes that no test answered since the last call; one still open is closed now.</summary>
    Public Function Unanswered() As List(Of String)
        ' Closes and records any box still open. The copy and clear under the lock then report
        ' each box once, to the test that was running when it appeared.
        Ui(Sub() CloseBoxes(TimeSpan.Zero))
        SyncLock Unasked
            Dim texts As New List(Of String)(Unasked)
            Unasked.Clear()
            Return texts
        End SyncLock
    End Function

    '''<summary>Types the file name into the open file dialog and confirms it.</summary>
    Public Sub ChooseFile(ByVal FileName As String, Optional ByVal ButtonText As String = "Open")
        Dim dlg As Form = Nothing
        WaitFor(Function()
                    ' A file dialog is recognised because its form type is nested in CommonDialog.
                    ' The search keeps polling until one shows, for up to 30 s.
                    dlg = Ui(Function() Boxes().FirstOrDefault(Function(f) f.GetType().DeclaringType Is GetType(CommonDialog)))
                    Return dlg IsNot Nothing
                End Function)
        ' Mono's file dialog: the editable combo box takes the file name
        Ui(Sub() FindAll(dlg).OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = FileName)
        ' Clicks the button whose text begins with ButtonText, "Open" by default and "Save" for
        ' save dialogs, on the newest box that has one.
        Answer(ButtonText)
    End Sub

    ''' <summary>
    ''' Yields every descendant depth-first, each parent before its children, so First finds the
    ''' outermost matching control.
    ''' </summary>
    Private Shared Iterator Function FindAll(ByVal c As Control) As IEnumerable(Of Control)
        For Each child As Control In c.Controls
            Yield child
            For Each grandChild As Control In FindAll(child)
                Yield grandChild
            Next
        Next
    End Function

    ''' <summary>
    ''' A depth-first search that returns the first button whose text, without &amp; marks, starts
    ''' with Text, or Nothing when the control tree has none.
    ''' </summary>
    Private Shared Function FindButton(ByVal c As Control, ByVal Text As String) As Button
        For Each child As Control In c.Controls
            If TypeOf child Is Button AndAlso child.Text.Replace("&", "").StartsWith(Text) Then Return DirectCast(child, Button)
            Dim b As Button = FindButton(child, Text)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    ''' <summary>Calls a protected or private member of the program, as the framework would.</summary>
    Public Shared Function Member(ByVal Target As Object, ByVal Name As String, ParamArray Args() As Object) As Object
        ' The method is matched by name and argument count only, so argument types are not checked
        ' here and Invoke throws if they do not fit. Public and non-public instance methods are
        ' searched, including inherited public and protected ones, such as the OnDragDrop
        ' overrides called by the tests.
        Dim m As MethodInfo = Target.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).First(Function(x) x.Name = Name AndAlso x.GetParameters().Length = Args.Length)
        ' An exception thrown by the called method arrives wrapped in a TargetInvocationException.
        Return m.Invoke(Target, Args)
    End Function

    ''' <summary>
    ''' Walks up the base types because GetField does not return private fields declared in a base
    ''' class. If no type declares the field, t becomes Nothing and the next call throws.
    ''' </summary>
    Public Shared Sub SetField(ByVal Target As Object, ByVal Name As String, ByVal Value As Object)
        Dim t As Type = Target.GetType()
        While t.GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public) Is Nothing
            t = t.BaseType
        End While
        t.GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).SetValue(Target, Value)
    End Sub

    ''' <summary>The drag payload the tree gives for these nodes.</summary>
    Public Shared Function NodeDrag(ByVal ParamArray Nodes() As TreeNode) As DataObject
        ' list holds one wrapper per node in the order given; selection maps each node to its
        ' wrapper.
        Dim list As New ArrayList, selection As New Hashtable
        For Each n As TreeNode In Nodes
            list.Add(New MWControlSuite.MWTreeNodeWrapper(n))
            ' list(list.Count - 1) is the wrapper added on the line before, so the node and its
            ' entry in list share the same object.
            selection.Add(n, list(list.Count - 1))
        Next
        Dim data As New DataObject
        ' The payloads are stored under the full names of their types as format strings, so a
        ' handler asks for them by GetType(ArrayList).ToString and GetType(Hashtable).ToString.
        data.SetData(GetType(ArrayList).ToString, list)
        data.SetData(GetType(Hashtable).ToString, selection)
        Return data
    End Function

    ''' <summary>Closes the window, answering its save prompts No, and ends its thread within three minutes
    ''' (closing waits for a running pull, which for an Iconyx unit reads its presets for about 90 s).</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The Try makes sure the simulator stops even when closing the window or joining its
        ' thread throws.
        Try
            ' Closed between pulls, as a user closes it: a close taken in a pull's DoEvents would wait for that pull forever.
            WaitFor(Function() Ui(Function() {"_PullWorker", "_PushWorker"}.All(Function(n)
                                                                                     ' _PullWorker and _PushWorker are private properties
                                                                                     ' of the window, read by reflection. A worker that
                                                                                     ' is Nothing counts as idle. The wait's result is
                                                                                     ' ignored, so after 150 s the window is closed
                                                                                     ' anyway.
                                                                                     Dim w As ComponentModel.BackgroundWorker = CType(GetType(SpeakerNetForm).GetProperty(n, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Form), ComponentModel.BackgroundWorker)
                                                                                     Return w Is Nothing OrElse Not w.IsBusy
                                                                                 End Function)), 150)
            ' BeginUi, because Close can put up save prompts whose modal loops would keep Ui
            ' waiting.
            BeginUi(Sub() Form.Close())
            ' The 180-second deadline is the three minutes in the summary, enough for a pull
            ' already running to finish.
            Dim until As DateTime = DateTime.Now.AddSeconds(180)
            ' Join(250) returns True once the thread has ended. Each 250 ms round that finds it
            ' still alive answers the open boxes again.
            While Not UiThread.Join(250) AndAlso DateTime.Now < until
                Try
                    ' Each round sets No on every open modal box of the window's thread, which
                    ' declines every save prompt that closing brings up.
                    Form.BeginInvoke(New Action(Sub()
                                                    For Each f As Form In Boxes()
                                                        f.DialogResult = DialogResult.No
                                                    Next
                                                End Sub))
                Catch ex As Exception
                    ' the window is gone
                End Try
            End While
            ' Thread.Abort is the last resort when the thread is still alive after 180 s, followed
            ' by at most 5 s more for it to end.
            If UiThread.IsAlive Then
                UiThread.Abort()
                UiThread.Join(TimeSpan.FromSeconds(5))
            End If
        Finally
            ' Stopped last, after the window, so a pull still running while the window closes
            ' still gets its replies.
            Sim.Stop()
        End Try
    End Sub
End Class

''' <summary>
''' xUnit creates one MainWindowFixture for all test classes in the "Main window" collection, runs
''' those classes one after another and disposes the fixture after the last of them.
''' </summary>
<CollectionDefinition("Main window")>
Public Class MainWindowCollection
    Implements ICollectionFixture(Of MainWindowFixture)
End Class

''' <summary>
''' All tests here share one running window, so what a test leaves behind, such as a tile on the
''' canvas or a unit moved out of Network, is still there for the next one.
''' </summary>
<Collection("Main window")>
Public Class MainWindowTests
    Implements IDisposable

    Private ReadOnly App As MainWindowFixture
    Private ReadOnly Form As SpeakerNetForm

    ''' <summary>
    ''' xUnit passes in the collection's shared fixture; Form is copied from it only to shorten the
    ''' tests.
    ''' </summary>
    Public Sub New(ByVal Fixture As MainWindowFixture)
        App = Fixture
        Form = Fixture.Form
    End Sub

    ''' <summary>A box the program put up that the test did not answer fails the test.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs after each test. It closes any box still open and fails the test with the texts of
        ' every box that was never answered, including boxes the 30 s timer closed during the
        ' test.
        Dim boxes As List(Of String) = App.Unanswered()
        Assert.True(boxes.Count = 0, "Unanswered: " & String.Join(" | ", boxes))
    End Sub

    ''' <summary>The Network node of the unit with this model (or this MAC, whatever its name).</summary>
    Private Function NetworkNode(ByVal Model As String) As CSpeakerTreeNode
        Dim node As CSpeakerTreeNode = Nothing
        MainWindowFixture.WaitFor(Function()
                                      ' Only the direct children of Network are searched, matched
                                      ' by the start of the node's text or by the unit's first
                                      ' MAC. A unit that an earlier test moved into the system is
                                      ' not found, and the result is Nothing after 30 s.
                                      node = App.Ui(Function() Form.SystemView.Nodes("Network").Nodes.Cast(Of CSpeakerTreeNode)().FirstOrDefault(Function(n) n.Text.StartsWith(Model) OrElse DirectCast(n.MyObject, RCData.IAmp).MACAddress(0) = Model))
                                      Return node IsNot Nothing
                                  End Function)
        Return node
    End Function

    ''' <summary>Drops a Network node on the canvas, as a drag from the tree does.</summary>
    Private Function DropOnCanvas(ByVal Node As CSpeakerTreeNode) As Amp
        App.Ui(Sub()
                   ' The point (400, 300) on the canvas is turned into screen coordinates, because
                   ' DragEventArgs carries screen coordinates as a real drag does.
                   Dim at As Point = Form.SystemGrouping.PointToScreen(New Point(400, 300))
                   ' Calls the canvas's OnDragDrop directly with the tree's drag payload. This
                   ' skips the system's drag loop while still running the same drop handling, with
                   ' Move allowed and chosen.
                   MainWindowFixture.Member(Form.SystemGrouping, "OnDragDrop", New DragEventArgs(MainWindowFixture.NodeDrag(Node), 0, at.X, at.Y, DragDropEffects.Move, DragDropEffects.Move))
               End Sub)
        ' The new tile is looked up among the canvas controls by the node's name; TryCast gives
        ' Nothing if the drop made no Amp with that name.
        Return App.Ui(Function() TryCast(Form.SystemGrouping.Controls(Node.Name), Amp))
    End Function

    ''' <summary>Adds virtual units through Add Virtual Device(s); the inventory knows their models, so no box
    ''' comes up (the test's end fails on one).</summary>
    Private Function AddVirtualUnits(ByVal Model As String, ByVal Count As Integer) As List(Of Amp)
        ' BeginUi, because the Add menu is modal and Ui would not return until it closed.
        App.BeginUi(Sub() Form.AddAmpButton.PerformClick())
        Dim menu As AddNewSpeakerMenu = App.Dialog(Of AddNewSpeakerMenu)()
        ' A snapshot taken before adding, so Except later yields only the tiles this call added.
        Dim before As List(Of Amp) = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Amp)().ToList())
        App.BeginUi(Sub()
                        ' Find with True searches every level of the inventory tree by node name.
                        ' (0) takes the first match and throws when the model is not in the
                        ' inventory.
                        menu.InventoryTree.SelectedNode = menu.InventoryTree.Nodes.Find(Model, True)(0)
                        menu.AddAmount.Value = Count
                        menu.AddButton.PerformClick()
                    End Sub)
        Dim added As List(Of Amp) = Nothing
        ' Waits until exactly Count new tiles show. The wait's result is ignored, so a shortfall
        ' comes back as a shorter list for the caller to assert on.
        MainWindowFixture.WaitFor(Function()
                                      added = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Amp)().Except(before).ToList())
                                      Return added.Count = Count
                                  End Function)
        ' The Close button ends the menu's modal loop, which was entered by the earlier BeginUi
        ' call; Ui returns as soon as the click is handled.
        App.Ui(Sub() menu.CloseButton.PerformClick())
        ' the window disposes the dialog once its modal loop has ended; a next dialog is not this one
        Assert.True(MainWindowFixture.WaitFor(Function() menu.IsDisposed))
        Return added
    End Function

    <Fact>
    Public Sub Start_ShowsTheWindowLogsAndListsTheScannedDevicesUnderNetwork()
        Assert.True(App.Ui(Function() Form.Visible))
        ' The three root nodes, by name and in this order.
        Assert.Equal({"Speaker System", "Sources", "Network"}, App.Ui(Function() Form.SystemView.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Name).ToArray()))
        Assert.NotNull(App.Ui(Function() Form.SystemGrouping.Controls("All Loudspeakers")))
        ' every simulated device is listed (under Network, or where another test moved it)
        For Each device As DeviceSimulator.SimDevice In App.Sim.Devices
            ' Turns the simulator's plain MAC into the colon form, so "001BDE0A0A21" becomes
            ' "00:1B:DE:0A:0A:21". The check below accepts either form in the tree.
            Dim mac As String = String.Join(":", Enumerable.Range(0, 6).Select(Function(i) device.Mac.Substring(2 * i, 2)))
            Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() Form.SystemView.Nodes.Cast(Of CSpeakerTreeNode)().Any(Function(n) n.HasMACInTree(mac) OrElse n.HasMACInTree(device.Mac)))), device.Mac)
        Next
        ' The log must exist and record that the program opened; this waits up to 30 s for the
        ' write.
        Assert.True(MainWindowFixture.WaitFor(Function() File.Exists(GlobalFunctions.logfile) AndAlso File.ReadAllText(GlobalFunctions.logfile).Contains("opened")))
    End Sub

    <Fact>
    Public Sub SignIn_GrantsTheLevelOfTheSetPasswordAndRefusesAWrongOne()
        Const Key As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Velletec-Privivio\DALROTO"
        ' The registry value holds GetHashForString of the password rather than the password
        ' itself, and the sign-in then grants the Operator level for it.
        My.Computer.Registry.SetValue(Key, "Operator", GlobalFunctions.GetHashForString("op-pass"))
        Try
            ' Created through Ui, so the form belongs to the window's thread like the program's
            ' own forms.
            Dim signIn As PasswordSignIn = App.Ui(Function() New PasswordSignIn(Form))
            App.Ui(Sub()
                       ' Shown modeless, so the test can type and click on it in later Ui calls
                       ' instead of being blocked in a modal loop.
                       signIn.Show()
                       signIn.PasswordText.Text = "wrong"
                       signIn.AuthenticateButton.PerformClick()
                   End Sub)
            Assert.Equal("Incorrect Password.", App.Ui(Function() signIn.PassStatusLabel.Text))
            ' A wrong password leaves the Designer level. That is the level the tests run at, and
            ' the Finally restores it.
            Assert.Equal(SpeakerNetForm.AccessLevel.DesignerLevel, Form._AccessLevel)
            App.Ui(Sub()
                       signIn.PasswordText.Text = "op-pass"
                       signIn.AuthenticateButton.PerformClick()
                   End Sub)
            Assert.Equal(SpeakerNetForm.AccessLevel.OperatorLevel, Form._AccessLevel)
            Assert.Equal(DialogResult.OK, App.Ui(Function() signIn.DialogResult))
        Finally
            Form._AccessLevel = SpeakerNetForm.AccessLevel.DesignerLevel
            ' Opened writable. DeleteValue with False does not throw if the value is already gone,
            ' so cleanup works even when SetValue failed.
            Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Velletec-Privivio\DALROTO", True)
                k.DeleteValue("Operator", False)
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub NodeDroppedOnCanvas_BecomesATileOfTheSystem()
        Dim node As CSpeakerTreeNode = NetworkNode("PM2R")
        Assert.NotNull(node)
        Dim tile As Amp = DropOnCanvas(node)
        Assert.NotNull(tile)
        Assert.Same(node.MyObject, tile.myAmp)
        ' The drop moves the node from Network to the Speaker System branch.
        Assert.Equal("Speaker System", App.Ui(Function() node.Parent.Name))
        Assert.True(App.Ui(Function() Form.SystemGrouping.Controls.Contains(tile)))
    End Sub

    <Fact>
    Public Sub AddGroup_AddsAGroupTileAndNode()
        Dim before As List(Of Group) = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Group)().ToList())
        App.Ui(Sub() Form.AddGroupButton.PerformClick())
        ' Single also asserts that exactly one group was added by the click.
        Dim added As Group = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Group)().Except(before).Single())
        ' Find with False looks only among the direct children of Speaker System.
        Assert.NotEmpty(App.Ui(Function() Form.SystemView.Nodes("Speaker System").Nodes.Find(added.Name, False)))
    End Sub

    <Fact>
    Public Sub AddGroup_ItsMainInputTickedThroughTheWarningIsKept()
        Dim before As List(Of Group) = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Group)().ToList())
        App.Ui(Sub() Form.AddGroupButton.PerformClick())
        Dim added As Group = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Group)().Except(before).Single())
        ' The user's setting is kept and the warning turned on, so the MAIN box asks; the Finally
        ' restores the setting.
        Dim warned As Boolean = MainPreferences.GroupWarnDisabled
        MainPreferences.GroupWarnDisabled = False
        Try
            App.Ui(Sub()
                       ' SetForBig builds the group's big panel, and OpenTab shows its IO tab so
                       ' the box has a window to receive mouse messages.
                       added.SetForBig()
                       TileFixture.OpenTab(added.BigPanel, added.BigPanel.TabIO)
                   End Sub)
            ' The user clicks the MAIN box and answers the warning with Yes.
            Dim box As CheckBox = added.BigPanel._ConnectPanel.InputCheck
            App.BeginUi(Sub()
                            ' A raw button press and release at (5, 5) inside the box, so the
                            ' box's own click handling runs, which setting Checked would skip. It
                            ' goes through BeginUi because the warning is modal.
                            Deliver(box, WM_LBUTTONDOWN, 1, New Point(5, 5))
                            Deliver(box, WM_LBUTTONUP, 0, New Point(5, 5))
                        End Sub)
            Assert.True(App.Answer("Yes"))
            ' Waits up to 5 s for the group's Input attribute to show as in use after the Yes.
            Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() added.myGroup.isAttributeInUse("Input")), 5))
        Finally
            MainPreferences.GroupWarnDisabled = warned
        End Try
    End Sub

    <Fact>
    Public Sub AddVirtualDevices_AddsOfflineUnitsOfTheChosenType()
        ' The CF61-2R inventory entry gives units whose amp model is PF1-200R. Virtual units have
        ' an empty first MAC, which is what marks them as offline.
        Dim added As List(Of Amp) = AddVirtualUnits("CF61-2R", 2)
        Assert.Equal(2, added.Count)
        Assert.All(added, Sub(a) Assert.Equal("", a.myAmp.MACAddress(0)))
        Assert.All(added, Sub(a) Assert.Equal("PF1-200R", a.myAmp.AmpModel))
        ' the tree's IC48 (as IC64) gets its array type and drivers
        Dim ic48 As RCData.IIconyx = DirectCast(AddVirtualUnits("IC48", 1).Single().myAmp, RCData.IIconyx)
        ' The IC48 entry must give the unit an IC48 beam array with 48 drivers.
        Assert.Equal(BeamWare2.Objects.RHArrayType.IC48, ic48.RHArray.ArrayType)
        Assert.Equal(48, ic48.Drivers)
    End Sub

    ''' <summary>Drags Node in the tree as a drag under Mono does: DragEnter on the first row of Path, then a
    ''' DragOver on the middle of each row of Path, each starting from the effect the event before it left,
    ''' and a DragDrop on the last row unless that refused.</summary>
    Private Sub TreeDrag(ByVal Node As TreeNode, ByVal ParamArray Path() As TreeNode)
        ' Sets the tree's private tnDragAndDropOldParent to the node's parent, because these calls
        ' begin a drag without the tree's own mouse handling.
        App.Ui(Sub()
                   MainWindowFixture.SetField(Form.SystemView, "tnDragAndDropOldParent", Node.Parent)
                   Dim data As DataObject = MainWindowFixture.NodeDrag(Node)
                   ' The effect is chained: each event starts from the Effect left by the one
                   ' before, and the first starts from None.
                   Dim effect As DragDropEffects = DragDropEffects.None
                   Dim send As Action(Of String, TreeNode) = Sub(handler, row)
                                                                 ' EnsureVisible scrolls the row into view so its
                                                                 ' Bounds point at a row on screen.
                                                                 row.EnsureVisible()
                                                                 ' The point lies 5 pixels into the row and halfway
                                                                 ' down it; a row at Y = 40 with height 18 gives y =
                                                                 ' 49, before the conversion to screen coordinates.
                                                                 Dim at As Point = Form.SystemView.PointToScreen(New Point(row.Bounds.X + 5, row.Bounds.Y + row.Bounds.Height \ 2))
                                                                 Dim e As New DragEventArgs(data, 0, at.X, at.Y, DragDropEffects.Move, effect)
                                                                 MainWindowFixture.Member(Form.SystemView, handler, e)
                                                                 ' Keeps what the handler decided, so a row that
                                                                 ' refuses sets None and the next row must allow the
                                                                 ' drop again.
                                                                 effect = e.Effect
                                                             End Sub
                   ' DragEnter on the first row, then a DragOver on every row of Path, the first
                   ' one included.
                   send("OnDragEnter", Path(0))
                   For Each row As TreeNode In Path
                       send("OnDragOver", row)
                   Next
                   ' No DragDrop is sent when the last DragOver refused; the test then sees that
                   ' from the node's parent.
                   If effect <> DragDropEffects.None Then send("OnDragDrop", Path.Last())
               End Sub)
    End Sub

    ''' <summary>Presses the left button on Node's row and moves the mouse onto Over's row at once; the tree's
    ''' drag (a loop of its own under Mono) is ended with Escape. Returns the selection the drag carried.</summary>
    Private Function PressAndMove(ByVal Node As TreeNode, ByVal Over As TreeNode) As TreeNode()
        Dim tree As CSpeakerTreeView = Form.SystemView
        ' Mouse arguments for the left button, one click, at the same in-row point TreeDrag uses.
        Dim mouse As Func(Of TreeNode, MouseEventArgs) = Function(n) New MouseEventArgs(MouseButtons.Left, 1, n.Bounds.X + 5, n.Bounds.Y + n.Bounds.Height \ 2, 0)
        ' BeginUi, because the tree's drag loop runs inside OnMouseMove and only returns once the
        ' drag ends.
        App.BeginUi(Sub()
                        MainWindowFixture.Member(tree, "OnMouseDown", mouse(Node))
                        MainWindowFixture.Member(tree, "OnMouseMove", mouse(Over))
                    End Sub)
        ' the drag's loop runs this call and then takes the Escape
        App.Ui(Sub()
                   Dim swf As Assembly = GetType(Control).Assembly
                   Dim msg As Type = swf.GetType("System.Windows.Forms.Msg")
                   ' Posts a key message carrying Keys.Escape to the tree's handle through the
                   ' framework's internal XplatUI.PostMessage, found by reflection with its
                   ' internal Msg type. The drag loop then reads it from the queue and ends.
                   swf.GetType("System.Windows.Forms.XplatUI").GetMethod("PostMessage", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic, Nothing, {GetType(IntPtr), msg, GetType(IntPtr), GetType(IntPtr)}, Nothing) _
                       .Invoke(Nothing, {tree.Handle, [Enum].ToObject(msg, &H100), New IntPtr(Keys.Escape), IntPtr.Zero})
               End Sub)
        ' Runs after the drag has ended and returns the nodes in the tree's SelNodes keys.
        Return App.Ui(Function() tree.SelNodes.Keys.Cast(Of TreeNode)().ToArray())
    End Function

    <Fact>
    Public Sub TreeDrag_PutsANetworkAmpIntoAGroupPastRowsThatRefuseIt()
        Dim before As List(Of Group) = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Group)().ToList())
        App.Ui(Sub() Form.AddGroupButton.PerformClick())
        Dim group As Group = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Group)().Except(before).Single())
        Dim amp As CSpeakerTreeNode = NetworkNode("PN1R")
        ' a quick move from the amp's row onto another row drags the amp, not the row the mouse got to
        Assert.Equal({CType(amp, TreeNode)}, PressAndMove(amp, App.Ui(Function() Form.SystemView.Nodes("Network"))))
        ' the drag starts on the amp's own row and crosses the Network row, where nothing may be dropped
        TreeDrag(amp, amp, App.Ui(Function() Form.SystemView.Nodes("Network")), App.Ui(Function() Form.SystemView.Nodes("Speaker System").Nodes(group.Name)))
        Assert.Equal(group.Name, App.Ui(Function() amp.Parent.Name))
        Assert.True(App.Ui(Function() group.myGroup.HasName(amp.Name)))
        ' After the drop, the unit's tile on the canvas shows in its tiny form.
        Assert.True(App.Ui(Function() CType(Form.SystemGrouping.Controls(amp.Name), Amp).AmTiny))
    End Sub

    <Fact>
    Public Sub TreeDrag_PutsAGroupIntoAGroupWhoseNameHoldsItsName()
        Dim before As List(Of Group) = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Group)().ToList())
        App.Ui(Sub() Form.AddGroupButton.PerformClick())
        App.Ui(Sub() Form.AddGroupButton.PerformClick())
        Dim groups As List(Of Group) = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Group)().Except(before).ToList())
        ' Except keeps the canvas order, so groups(0) is the first group added; its node is looked
        ' up by the group's name.
        Dim hall As CSpeakerTreeNode = App.Ui(Function() CType(Form.SystemView.Nodes("Speaker System").Nodes(groups(0).Name), CSpeakerTreeNode))
        Dim mainHall As CSpeakerTreeNode = App.Ui(Function() CType(Form.SystemView.Nodes("Speaker System").Nodes(groups(1).Name), CSpeakerTreeNode))
        ' Calls the tree's OnAfterLabelEdit with a new label, which renames the node the way a
        ' finished user edit does.
        App.Ui(Sub() MainWindowFixture.Member(Form.SystemView, "OnAfterLabelEdit", New NodeLabelEditEventArgs(hall, "Hall")))
        App.Ui(Sub() MainWindowFixture.Member(Form.SystemView, "OnAfterLabelEdit", New NodeLabelEditEventArgs(mainHall, "Main Hall")))
        ' Hall is dragged onto Main Hall, a group whose name contains "Hall", and the test checks
        ' the move is still accepted.
        TreeDrag(hall, hall, mainHall)
        Assert.Equal("Main Hall", App.Ui(Function() hall.Parent.Name))
        Assert.True(App.Ui(Function() groups(1).myGroup.HasName("Hall")))
    End Sub

    <Fact>
    Public Sub CtrlAltP_OpensThePasswordDialog()
        ' A key message for P, built on the tree's handle and created on the window's thread, is
        ' passed to the form's ProcessCmdKey.
        Dim key As Message = App.Ui(Function() Message.Create(Form.SystemView.Handle, &H104, New IntPtr(Keys.P), IntPtr.Zero))
        ' BeginUi, because Ctrl+Alt+P opens the password dialog modally.
        App.BeginUi(Sub() MainWindowFixture.Member(Form, "ProcessCmdKey", key, Keys.Control Or Keys.Alt Or Keys.P))
        Dim dlg As PasswordProtect = App.Dialog(Of PasswordProtect)(10)
        Assert.NotNull(dlg)
        ' OK closes the dialog, so no box is left open for this test's Dispose.
        App.Ui(Sub() dlg.OKButton.PerformClick())
    End Sub

    <Fact>
    Public Sub RenameByLabelEdit_WritesTheNameToTheDeviceAndTheTile()
        Dim node As CSpeakerTreeNode = NetworkNode("PF1-200R")
        ' the drop's pull reads the device's name into the unit; the user renames the tile after it
        Dim pulled As New ManualResetEvent(False)
        ' The handler is added before the drop, so the end of the pull that the drop starts cannot
        ' be missed.
        AddHandler CType(node.MyObject, RCData.IAmp).SyncingValEnd, Sub(ok) pulled.Set()
        Dim tile As Amp = DropOnCanvas(node)
        Assert.True(pulled.WaitOne(30000))
        ' The first MAC is the key the simulator uses for the device.
        Dim mac As String = tile.myAmp.MACAddress(0)
        App.Ui(Sub() MainWindowFixture.Member(Form.SystemView, "OnAfterLabelEdit", New NodeLabelEditEventArgs(node, "Stage Left")))
        Assert.Equal("Stage Left", App.Ui(Function() tile.Name))
        ' The new name must reach the simulated device's SNMP SysName; this waits up to 30 s.
        Assert.True(MainWindowFixture.WaitFor(Function() App.Sim.Device(mac).Snmp(DeviceSimulator.SnmpAgent.SysName).ToString() = "Stage Left"))
    End Sub

    <Fact>
    Public Sub DeleteNode_RemovesTileNodeAndModelObject()
        Dim tile As Amp = DropOnCanvas(NetworkNode("Iconyx"))
        Dim unit As RCData.IAmp = tile.myAmp
        Dim node As CSpeakerTreeNode = App.Ui(Function() CType(Form.SystemView.Nodes("Speaker System").Nodes(tile.Name), CSpeakerTreeNode))
        ' RequestNodeDelete goes the same way as a delete the user asks for on the node.
        App.Ui(Sub() Form.SystemView.RequestNodeDelete(node))
        Assert.False(App.Ui(Function() Form.SystemGrouping.Controls.Contains(tile)))
        Assert.Null(App.Ui(Function() Form.SystemView.Nodes("Speaker System").Nodes(tile.Name)))
        ' Logic is a private field of the window, read by reflection to check the model.
        Dim logic As RCData.BusinessLogic = CType(GetType(SpeakerNetForm).GetField("Logic", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Form), RCData.BusinessLogic)
        Assert.False(App.Ui(Function() logic.SpeakerSystem.HasName(tile.Name)))
        ' the pull the drop started ends later, on its own thread, and no longer reaches the deleted tile
        Tasks.Task.Run(Sub() unit.RaiseSyncEnd()).Wait()
    End Sub

    <Fact>
    Public Sub ViewModes_SwitchEveryTileAndTheCanvas()
        ' Control mode hides the connection canvas, and Connect mode shows it again.
        App.Ui(Sub() Form.ControlModeButton.PerformClick())
        Dim group As Group = App.Ui(Function() CType(Form.SystemGrouping.Controls("All Loudspeakers"), Group))
        Assert.True(App.Ui(Function() Form.ControlModeButton.Checked AndAlso Not Form.SystemGrouping.CNCanvas.Visible))
        App.Ui(Sub() Form.ConnectModeButton.PerformClick())
        Assert.True(App.Ui(Function() Form.ConnectModeButton.Checked AndAlso Form.SystemGrouping.CNCanvas.Visible))
        ' After the switch, the All Loudspeakers group shows either its routing panel or its tiny
        ' panel.
        Assert.True(App.Ui(Function() group.RoutingPanel.Visible OrElse group.TinyPanel.Visible))
    End Sub

    <Fact>
    Public Sub BackgroundImage_ReplacesTheLogoUntilCleared()
        ' The logo's Image object is kept so Assert.Same can prove that clearing the image
        ' restores that same object.
        Dim logo As Image = App.Ui(Function() Form.SystemGrouping.BackgroundImage)
        Dim picture As String = Path.Combine(Path.GetTempPath(), "dalroto-background.bmp")
        ' A 40 × 30 bitmap written to the temporary folder, used as the background picture.
        Using b As New Bitmap(40, 30)
            b.Save(picture, Imaging.ImageFormat.Bmp)
        End Using
        ' BeginUi, because the menu item opens a modal file dialog, which ChooseFile then fills
        ' in.
        App.BeginUi(Sub() Form.LoadImageItem.PerformClick())
        App.ChooseFile(picture)
        ' Clear Image becomes enabled once the picture is loaded, which marks the end of the load.
        Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() Form.ClearImageItem.Enabled)))
        ' The picture shows on BackgroundPanel, so the canvas's own BackgroundImage is cleared
        ' while the picture is shown.
        Assert.Null(App.Ui(Function() Form.SystemGrouping.BackgroundImage))
        Assert.True(App.Ui(Function() Form.SystemGrouping.BackgroundPanel.Visible))
        App.Ui(Sub() Form.ClearImageItem.PerformClick())
        Assert.Same(logo, App.Ui(Function() Form.SystemGrouping.BackgroundImage))
        Assert.False(App.Ui(Function() Form.SystemGrouping.BackgroundPanel.Visible))
    End Sub

    <Fact>
    Public Sub AutomationService_AnswersOnLocalhost()
        ' A NetTcpBinding without security, aimed at the program's automation endpoint on port
        ' 8002 of this machine.
        Dim factory As New ServiceModel.ChannelFactory(Of IRHAON_ServiceContract)(New ServiceModel.NetTcpBinding(ServiceModel.SecurityMode.None), "net.tcp://localhost:8002/DALROTOService")
        Dim service As IRHAON_ServiceContract = factory.CreateChannel()
        ' Returns once the window has been shown, before the object values are read.
        service.operation_WaitForShownEvent()
        ' The "0.Text" path must read the same caption that Form.Text has on the window's thread.
        Assert.Equal(App.Ui(Function() Form.Text), service.operation_GetObjectValue_string("0.Text"))
        Assert.True(service.operation_GetObjectValue_bool("0.Visible"))
        factory.Close()
    End Sub

    <Fact>
    Public Sub AutomationService_ListensOnThisMachineOnly()
        ' Every active TCP listener on port 8002; at least one must exist and each must be bound
        ' to a loopback address.
        Dim listeners As Net.IPEndPoint() = Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties().GetActiveTcpListeners().Where(Function(l) l.Port = 8002).ToArray()
        Assert.NotEmpty(listeners)
        Assert.All(listeners, Sub(l) Assert.True(Net.IPAddress.IsLoopback(l.Address), l.ToString()))
    End Sub
    <Fact>
    Public Sub SaveAsNewAndOpen_RestoreTheProjectAfterThePushPullChoice()
        Dim tile As Amp = DropOnCanvas(NetworkNode("ICLive"))
        Dim name As String = tile.Name
        Dim project As String = Path.Combine(Path.GetTempPath(), "dalroto-test.rhx")
        ' A file left by an earlier run is deleted first, so File.Exists below proves this save
        ' wrote it.
        File.Delete(project)
        App.BeginUi(Sub() Form.SaveAsPresetItem.PerformClick())
        App.ChooseFile(project, "Save")
        ' A title with the file name and no trailing "*" shows the project saved with nothing
        ' pending.
        Assert.True(MainWindowFixture.WaitFor(Function() File.Exists(project) AndAlso App.Ui(Function() Form.Text.Contains("dalroto-test.rhx") AndAlso Not Form.Text.EndsWith("*"))))
        Assert.Contains(name, File.ReadAllText(project))

        ' A blank project removes the tile and resets the title to Untitled, so the open below has
        ' to bring them back.
        App.Ui(Sub() Form.BlankProjectToolStripMenuItem.PerformClick())
        Assert.Null(App.Ui(Function() Form.SystemGrouping.Controls(name)))
        Assert.Equal("DALROTO -- [Untitled]", App.Ui(Function() Form.Text))

        App.BeginUi(Sub() Form.OpenProjectItem.PerformClick())
        App.ChooseFile(project)
        ' the device is online: upload its settings (or its presets) into the project (pull)
        Assert.True(App.Answer("Upload"))
        ' The tile comes back under its saved name within 60 s of the choice.
        Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() TypeOf Form.SystemGrouping.Controls(name) Is Amp), 60))
        ' Opening the project leaves the window in Monitor mode.
        Assert.True(App.Ui(Function() Form.MonitorModeButton.Checked))
        Assert.Contains("dalroto-test.rhx", App.Ui(Function() Form.Text))
        ' the opening ends once the devices are synced
        Assert.True(MainWindowFixture.WaitFor(Function() Not App.Ui(Function() Application.OpenForms.OfType(Of OpenWidgetProgress)().Any(Function(f) f.Visible)), 150))
    End Sub

    ''' <summary>A new project's group of the PF1-200R and PM2R units, made by Group Items on their tiles
    ''' (the second one Ctrl+clicked) once their drops' pulls have ended.</summary>
    Private Function StageGroup() As Group
        ' Starts from a blank project, so only the two tiles dropped here are on the canvas.
        App.Ui(Sub() Form.BlankProjectToolStripMenuItem.PerformClick())
        Dim tiles As New List(Of Amp)
        ' The two simulated units, by MAC; NetworkNode matches them by first MAC whatever their
        ' names are.
        For Each mac As String In {"001BDE0A1001", "001BDE0A1002"}
            Dim node As CSpeakerTreeNode = NetworkNode(mac)
            Dim pulled As New ManualResetEvent(False)
            AddHandler CType(node.MyObject, RCData.IAmp).SyncingValEnd, Sub(ok) pulled.Set()
            tiles.Add(DropOnCanvas(node))
            ' Waits for the pull's end, and then for the tile's status to leave SYNCING, before
            ' grouping.
            Assert.True(pulled.WaitOne(30000) AndAlso MainWindowFixture.WaitFor(Function() App.Ui(Function() tiles.Last.TinyPanel.StatLabel.Text <> "SYNCING")))
        Next
        Dim before As List(Of Group) = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Group)().ToList())
        App.Ui(Sub()
                   ' The first tile is selected and the second added to the selection as a
                   ' Ctrl+click does; Group Items then comes from the second tile's multi-select
                   ' menu.
                   tiles(0).SetSelected()
                   Form.SystemGrouping.SelectedItem.Add(tiles(1))
                   tiles(1).multiSelectContextMenuStrip.GroupItems.PerformClick()
               End Sub)
        Return App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Group)().Except(before).Single())
    End Function

    ''' <summary>Clicks the button of the group's big panel: it shows Sent at once, and still shows it once the
    ''' units have reported what the click did to them.</summary>
    Private Sub ClickAndSee(ByVal Group As Group, ByVal Button As Button, ByVal Sent As Image, ByVal Done As Func(Of DeviceSimulator.AmpMicro, RCData.IAmp, Boolean))
        ' Done gets units(i) together with the group's item i, so the simulator devices are listed
        ' in the order the tiles were grouped.
        Dim units As DeviceSimulator.AmpMicro() = {App.Sim.Device("001BDE0A1001").Amp, App.Sim.Device("001BDE0A1002").Amp}
        Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() Button.Enabled)))
        ' The click and the image check share one Ui call, so the image is read before any report
        ' from the units can change it.
        Assert.True(App.Ui(Function()
                               Button.PerformClick()
                               Return GlobalFunctions.BitMapEquals(Button.BackgroundImage, Sent)
                           End Function))
        ' Each poll checks both units and the button image together, until both hold or 30 s pass.
        Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() Enumerable.Range(0, 2).All(Function(i) Done(units(i), CType(Group.myGroup.Item(i), RCData.IAmp))) AndAlso GlobalFunctions.BitMapEquals(Button.BackgroundImage, Sent))))
    End Sub

    <Fact>
    Public Sub GroupPanel_PowerAndMuteReachTheUnitsAndTheButtonsShowTheirState()
        Dim group As Group = StageGroup()
        Try
            App.Ui(Sub() group.SetForBig())
            ' (made before the units' first reports, it shows them on once they come)
            Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() GlobalFunctions.BitMapEquals(group.BigPanel.PowerButton.BackgroundImage, Res.power_on))))
            ' Power off must reach both simulated units and both unit models.
            ClickAndSee(group, group.BigPanel.PowerButton, Res.power_off, Function(u, a) Not u.Power And Not a.PowerOn)
            ClickAndSee(group, group.BigPanel.PowerButton, Res.power_on, Function(u, a) u.Power And a.PowerOn)
            ' (the PM2R reports its first output muted when it is not)
            ClickAndSee(group, group.BigPanel.MuteallButton, Res.mute_all_on, Function(u, a) u.Mutes.All(Function(m) m) And a.MutesOn(1))
            ClickAndSee(group, group.BigPanel.MuteallButton, Res.mute_all_off, Function(u, a) Not u.Mutes.Any(Function(m) m) And Not a.MutesOn(1))
            ' switched off at the units themselves: the button follows their reports
            SetPower(False)
            Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() GlobalFunctions.BitMapEquals(group.BigPanel.PowerButton.BackgroundImage, Res.power_off))))
        Finally
            ' The units are switched back on and the project blanked, for the tests that follow.
            SetPower(True)
            App.Ui(Sub() Form.BlankProjectToolStripMenuItem.PerformClick())
        End Try
    End Sub

    Private Sub SetPower(ByVal PowerOn As Boolean)
        App.Sim.Device("001BDE0A1001").Amp.Power = PowerOn
        App.Sim.Device("001BDE0A1002").Amp.Power = PowerOn
    End Sub

    ''' <summary>A saved group opens with its member tiles where it showed them, and mutes once its units,
    ''' which report after it is made, have turned its power on.</summary>
    <Fact>
    Public Sub OpenProject_PutsAGroupsTilesBackAndTheGroupMutes()
        Dim group As Group = StageGroup()
        Try
            Dim members As String() = App.Ui(Function() New String() {group.myGroup.Item(0).Name, group.myGroup.Item(1).Name})
            ' Reads the member tiles' locations by name on each call, so it also finds the new
            ' tiles the opened project creates.
            Dim places As Func(Of Point()) = Function() App.Ui(Function() members.Select(Function(m) Form.SystemGrouping.Controls(m).Location).ToArray())
            Dim shown As Point() = places()
            Dim project As String = Path.Combine(Path.GetTempPath(), "dalroto-group.rhx")
            File.Delete(project)
            App.BeginUi(Sub() Form.SaveAsPresetItem.PerformClick())
            App.ChooseFile(project, "Save")
            ' Saved once the title has no trailing "*".
            Assert.True(MainWindowFixture.WaitFor(Function() File.Exists(project) AndAlso App.Ui(Function() Not Form.Text.EndsWith("*"))))
            App.BeginUi(Sub() Form.OpenProjectItem.PerformClick())
            App.ChooseFile(project)
            Assert.True(App.Answer("Upload"))
            Assert.True(MainWindowFixture.WaitFor(Function() Not App.Ui(Function() Application.OpenForms.OfType(Of OpenWidgetProgress)().Any(Function(f) f.Visible)), 150))
            ' Assert.Equal compares the two arrays point by point, in member order.
            Assert.Equal(shown, places())
            ' The group is fetched again by name, because opening the project made new controls.
            group = App.Ui(Function() CType(Form.SystemGrouping.Controls(group.Name), Group))
            App.Ui(Sub() group.SetForBig())
            Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() GlobalFunctions.BitMapEquals(group.BigPanel.PowerButton.BackgroundImage, Res.power_on))))
            ClickAndSee(group, group.BigPanel.MuteallButton, Res.mute_all_on, Function(u, a) u.Mutes.All(Function(m) m) And a.MutesOn(1))
            ClickAndSee(group, group.BigPanel.MuteallButton, Res.mute_all_off, Function(u, a) Not u.Mutes.Any(Function(m) m) And Not a.MutesOn(1))
        Finally
            App.Ui(Sub() Form.BlankProjectToolStripMenuItem.PerformClick())
        End Try
    End Sub

    <Fact>
    Public Sub OpenProject_WithASourceTileOnTheCanvas_LoadsTheProject()
        App.Ui(Sub() Form.BlankProjectToolStripMenuItem.PerformClick())
        ' The node is found by model, then found again by its name once the blank project has put
        ' it back under Network.
        Dim name As String = NetworkNode("CalriLix").Name
        DropOnCanvas(NetworkNode(name))
        ' The old tile control is kept so the check below can tell the reopened tile is a
        ' different control.
        Dim tile As Control = App.Ui(Function() Form.SystemGrouping.Controls(name))
        Dim project As String = Path.Combine(Path.GetTempPath(), "dalroto-source.rhx")
        File.Delete(project)
        App.BeginUi(Sub() Form.SaveAsPresetItem.PerformClick())
        App.ChooseFile(project, "Save")
        Assert.True(MainWindowFixture.WaitFor(Function() File.Exists(project) AndAlso App.Ui(Function() Form.Text.Contains("dalroto-source.rhx") AndAlso Not Form.Text.EndsWith("*"))))

        ' the canvas is disabled while the project opens, and its tiles are taken off it
        App.BeginUi(Sub() Form.OpenProjectItem.PerformClick())
        App.ChooseFile(project)
        ' Done when the split is enabled again and a new Source control with the saved name is on
        ' the canvas.
        Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() Form.MainScreenSplit.Enabled AndAlso TypeOf Form.SystemGrouping.Controls(name) Is Source AndAlso Form.SystemGrouping.Controls(name) IsNot tile), 60))
        ' the source goes back to the Network branch, where the other tests count the devices
        App.Ui(Sub() Form.BlankProjectToolStripMenuItem.PerformClick())
    End Sub

    <Fact>
    Public Sub ScanNetwork_ListsTheDevicesThatAreNotInTheSystem()
        ' BeginUi, because the refresh may open a box, which is answered with OK if it shows
        ' within 5 s.
        App.BeginUi(Sub() Form.SystemView.RefreshNetworkItem.PerformClick())
        App.Answer("OK", 5)
        ' the units of the system, in its groups too (another test may have put one there)
        Dim placed As Func(Of TreeNode, Integer) = Nothing
        ' Recursive count: an amp node with a MAC counts 1 and a virtual unit without one counts
        ' 0, and any other node is searched through its children. placed is declared first so the
        ' lambda can refer to itself.
        placed = Function(g) g.Nodes.Cast(Of CSpeakerTreeNode)().Sum(Function(n) If(TypeOf n.MyObject Is RCData.IAmp, If(CType(n.MyObject, RCData.IAmp).MACAddress(0) <> "", 1, 0), placed(n)))
        Dim listed As Func(Of Integer) = Function() App.Ui(Function() Form.SystemView.Nodes("Network").Nodes.Count + placed(Form.SystemView.Nodes("Speaker System")))
        ' Network nodes plus placed units must cover every simulated device within 30 s.
        Assert.True(MainWindowFixture.WaitFor(Function() listed() >= App.Sim.Devices.Count))
    End Sub

    <Fact>
    Public Sub AddArray_AddsAnIconyxArrayGroup()
        Dim before As List(Of Group) = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Group)().ToList())
        App.Ui(Sub() Form.AddEmptyArrayStripButton.PerformClick())
        Dim added As Group = App.Ui(Function() Form.SystemGrouping.Controls.OfType(Of Group)().Except(before).Single())
        Assert.IsType(Of RCData.CICArray)(added.myGroup)
        ' The new array's node must use the tree's image list entry keyed "ICArray".
        Assert.Equal(App.Ui(Function() Form.SystemView.ImageList.Images.IndexOfKey("ICArray")), App.Ui(Function() Form.SystemView.Nodes("Speaker System").Nodes(added.Name).ImageIndex))
    End Sub

    <Fact>
    Public Sub CopyAndPasteSettings_CopyTheGainToTheSelectedTile()
        ' Two offline virtual units, so pasting the gain reaches no device.
        Dim pair As List(Of Amp) = AddVirtualUnits("CF61-2R", 2)
        Dim source As Amp = pair(0), target As Amp = pair(1)
        App.Ui(Sub()
                   source.myAmp.UserGain.Value = -7
                   source.SetSelected()
                   Form.CopyMenuItem.PerformClick()
                   target.SetSelected()
               End Sub)
        ' Copy stores the source tile in the canvas's CopyItem, and that turns on Paste Select.
        Assert.Same(source, App.Ui(Function() Form.SystemGrouping.CopyItem))
        Assert.True(App.Ui(Function() Form.PasteSelectMenuItem.Enabled))
        ' BeginUi, because Paste Select opens a modal menu, which Dialog then waits for.
        App.BeginUi(Sub() Form.PasteSelectMenuItem.PerformClick())
        Dim paste As PasteSelectMenu = App.Dialog(Of PasteSelectMenu)()
        App.Ui(Sub()
                   ' Only the gain is ticked, so only the gain is pasted to the target.
                   paste.CheckGain.Checked = True
                   paste.ButtonOK.PerformClick()
               End Sub)
        Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() target.myAmp.UserGain.Value) = -7))
    End Sub

    <Fact>
    Public Sub PreferencesOK_RestartsTheRemoteControlServer()
        Using New PreferencesFileKept
            ' The socket server is switched on before opening Preferences, so OK restarts it with
            ' that setting.
            MainPreferences.SocketOn = True
            Try
                App.BeginUi(Sub() Form.PreferencesToolStripMenuItem.PerformClick())
                Dim preferences As PreferencesMenu = App.Dialog(Of PreferencesMenu)()
                App.Ui(Sub() preferences.OKButton.PerformClick())
                Dim reply As String = Nothing
                Assert.True(MainWindowFixture.WaitFor(Function()
                                                          Try
                                                              ' Connects to the loopback address on the saved
                                                              ' port. Any exception means the server is not
                                                              ' listening yet, and WaitFor retries every 100 ms
                                                              ' for up to 30 s.
                                                              Using client As New Net.Sockets.TcpClient("127.0.0.1", MainPreferences.SocketPort)
                                                                  Dim request As Byte() = Text.Encoding.ASCII.GetBytes("<DALROTORemoteRequest/>")
                                                                  client.GetStream().Write(request, 0, request.Length)
                                                                  ' ReadToEnd waits for the server to close the
                                                                  ' connection; the 5 s receive timeout makes a silent
                                                                  ' server throw, and the poll is then retried.
                                                                  client.ReceiveTimeout = 5000
                                                                  reply = New StreamReader(client.GetStream()).ReadToEnd()
                                                                  Return True
                                                              End Using
                                                          Catch ex As Exception
                                                              Return False
                                                          End Try
                                                      End Function))
                Assert.Equal("<DALROTORemoteResponse />", reply)
            Finally
                MainPreferences.SocketOn = False
                ' GetValue returns Object, so ExternalCommController and StopComm are resolved at
                ' run time; this stops the server started by the test.
                App.Ui(Sub() GetType(SpeakerNetForm).GetField("Logic", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Form).ExternalCommController.StopComm())
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' On a serial port that the machine does not list (a pty of socat; without socat and the pty shim
    ''' there is none): OK keeps it, saves it and restarts the server on it.
    ''' </summary>
    <Fact>
    Public Sub PreferencesOK_RestartsTheSerialRemoteControlServerOnItsPort()
        ' Both resources are disposed at the end of the Using; a line that is Nothing is skipped
        ' in disposal.
        Using line As DeviceSimulator.SerialLine = DeviceSimulator.SerialLine.Open(), kept As New PreferencesFileKept
            If line Is Nothing Then
                Console.WriteLine("No serial port on this machine (socat and the pty shim are needed): serial test not run")
                ' Returning here passes the test without running it, after writing the reason to
                ' the console.
                Return
            End If
            ' The current port name is kept so the Finally can restore it.
            Dim name As String = MainPreferences.SerialPortName
            MainPreferences.SerialPortOn = True
            ' The program is given the line's Host end, while the test talks on its Bus end.
            MainPreferences.SerialPortName = line.Host
            Try
                App.BeginUi(Sub() Form.PreferencesToolStripMenuItem.PerformClick())
                Dim preferences As PreferencesMenu = App.Dialog(Of PreferencesMenu)()
                App.Ui(Sub() preferences.OKButton.PerformClick())
                ' The window's thread takes this call after HandlePreferences, which ends with the cursor back.
                Assert.Equal(Cursors.Default, App.Ui(Function() Form.Cursor))
                Using bus As New IO.Ports.SerialPort(line.Bus)
                    bus.Open()
                    bus.Write("<DALROTORemoteRequest/>")
                    Dim reply As String = ""
                    Assert.True(MainWindowFixture.WaitFor(Function()
                                                              ' Each poll appends whatever has arrived, and the
                                                              ' exact reply must build up within 30 s; on failure
                                                              ' the assertion shows what did arrive.
                                                              reply &= bus.ReadExisting()
                                                              Return reply = "<DALROTORemoteResponse />"
                                                          End Function), reply)
                End Using
                ' A new Prefs read from the stored preferences proves OK saved the port, not just
                ' kept it in memory.
                Dim saved As New RCData.Prefs
                saved.ReadPrefs()
                Assert.Equal(line.Host, saved.SerialPortName)
            Finally
                MainPreferences.SerialPortOn = False
                MainPreferences.SerialPortName = name
                App.Ui(Sub() GetType(SpeakerNetForm).GetField("Logic", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Form).ExternalCommController.StopComm())
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PipeAttach_OpensTheSysTuneWindowAndRepliesWithItsHandle()
        Using pipe As New IO.Pipes.NamedPipeClientStream("DALROTO")
            ' Waits up to 10 s for the program's pipe server to accept.
            pipe.Connect(10000)
            ' AutoFlush sends the line at once, so the program sees it without the writer being
            ' closed.
            Dim writer As New StreamWriter(pipe) With {.AutoFlush = True}
            writer.WriteLine("-attach=4242")
            ' ReadLine blocks, so it runs on a task that the wait below can give up on after 30 s.
            Dim reading As Tasks.Task(Of String) = Tasks.Task.Run(Function() New StreamReader(pipe).ReadLine())
            Assert.True(reading.Wait(TimeSpan.FromSeconds(30)), "no reply on the pipe")
            Dim reply As String = reading.Result
            Assert.StartsWith("handle=", reply)
            Assert.Contains("minwidth=", reply)
        End Using
        Assert.True(App.Ui(Function() Application.OpenForms.OfType(Of SysTuneEQ)().Any(Function(f) f.Visible)))
    End Sub

    <Fact>
    Public Sub SecondInstance_ForwardsItsAttachArgument()
        Dim args As New ObjectModel.ReadOnlyCollection(Of String)({"-attach=4343"})
        ' Calls the window's private NextHandler, with no sender, as a second start of the program
        ' would, passing the arguments a second instance gets.
        App.Ui(Sub() MainWindowFixture.Member(Form, "NextHandler", Nothing, New ApplicationServices.StartupNextInstanceEventArgs(args, True)))
        Assert.True(App.Ui(Function() Application.OpenForms.OfType(Of SysTuneEQ)().Any(Function(f) f.Visible)))
    End Sub

    <Fact>
    Public Sub BuildArraysCancel_KeepsTheCanvas()
        Dim before As Integer = App.Ui(Function() Form.SystemGrouping.Controls.Count)
        App.BeginUi(Sub() Form.ScanAndBuildStripButton.PerformClick())
        Assert.NotNull(App.Dialog(Of GroupScan)())
        Assert.True(App.Answer("Cancel"))
        ' Waits until no GroupScan form remains, so the count of canvas controls is taken after
        ' the scan has ended.
        Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() Application.OpenForms.OfType(Of GroupScan)().Count()) = 0))
        Assert.Equal(before, App.Ui(Function() Form.SystemGrouping.Controls.Count))
        Assert.NotNull(App.Ui(Function() Form.SystemGrouping.Controls("All Loudspeakers")))
    End Sub

    <Fact>
    Public Sub About_ShowsTheVersion()
        App.BeginUi(Sub() Form.AboutDALROTOToolStripMenuItem.PerformClick())
        Dim about As AboutDALROTO = App.Dialog(Of AboutDALROTO)()
        Assert.StartsWith("DALROTO v1.6.1", App.Ui(Function() about.VersionLabel.Text))
        App.Ui(Sub() about.Close())
    End Sub
    <Fact>
    Public Sub NetworkManager_ListsTheDevices()
        ' Ui returns, so the manager opens without a modal loop, and Dialog then finds it.
        App.Ui(Sub() Form.NetworkDiscoveryItem.PerformClick())
        Dim manager As NetworkDiscovery = App.Dialog(Of NetworkDiscovery)()
        Assert.True(MainWindowFixture.WaitFor(Function() App.Ui(Function() manager.DevicesView.Items.Count) >= App.Sim.Devices.Count))
        App.Ui(Sub() manager.Close())
    End Sub

    <Fact>
    Public Sub HelpMenu_OpensTheRS485ManagerAndTheErrorReports()
        ' Each pair holds a menu item and the window type it must open; both are handled the same
        ' way.
        For Each pair As Tuple(Of ToolStripItem, Type) In {Tuple.Create(Of ToolStripItem, Type)(Form.RS485MenuItem, GetType(ManageRS485)), Tuple.Create(Of ToolStripItem, Type)(Form.SendErrorReportsMenuItem, GetType(SendBugReports))}
            App.BeginUi(Sub() pair.Item1.PerformClick())
            Dim opened As Form = Nothing
            Assert.True(MainWindowFixture.WaitFor(Function()
                                                      ' An exact type match on a visible form of the
                                                      ' window's thread.
                                                      opened = App.Ui(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) Not f.InvokeRequired AndAlso f.Visible AndAlso f.GetType() Is pair.Item2))
                                                      Return opened IsNot Nothing
                                                  End Function), pair.Item2.Name)
            ' Closed so the next menu item starts from a clean state and nothing is left open for
            ' Dispose.
            App.Ui(Sub() opened.Close())
        Next
    End Sub

    <Fact>
    Public Sub Manual_OpensItsPdfOrSaysItIsMissing()
        ' Deleting the manual beside the program forces the missing-manual message, which is then
        ' answered.
        File.Delete(Path.Combine(Application.StartupPath, "UM_All.pdf"))
        App.BeginUi(Sub() Form.DALROTOManualItem.PerformClick())
        Assert.True(App.Answer("OK", Containing:="Unable to open manual."))
    End Sub

    ''' <summary>Help › View Log, as View Log on an amp's Supervise tab, opens the log in a text viewer, which stays open.</summary>
    <Fact>
    Public Sub ViewLog_OpensTheLogInATextViewer()
        App.Ui(Sub() Form.ViewLogMenuItem.PerformClick())
        Dim viewers As Integer() = {}
        ' Lists the processes naming the log now and again 2 s later; the intersection keeps only
        ' those still running, so a viewer that exits at once does not count.
        Assert.True(MainWindowFixture.WaitFor(Function()
                                                  Dim before As Integer() = Opening(GlobalFunctions.logfile)
                                                  Thread.Sleep(2000)
                                                  viewers = Opening(GlobalFunctions.logfile).Intersect(before).ToArray()
                                                  Return viewers.Length > 0
                                              End Function))
        ' the viewer and what started it, each by its id
        For Each id As Integer In viewers.OrderBy(Function(i) i)
            Try
                ' Ids are killed in ascending order. An ArgumentException means that process had
                ' already ended.
                Diagnostics.Process.GetProcessById(id).Kill()
            Catch ex As ArgumentException
                ' ended with the one before
            End Try
        Next
    End Sub

    ''' <summary>The processes whose command line names the file.</summary>
    Private Shared Function Opening(ByVal FileName As String) As Integer()
        Dim found As New List(Of Integer)
        ' Each numbered folder under /proc belongs to one running process, and its name is the
        ' process id.
        For Each dir As String In Directory.GetDirectories("/proc")
            Dim id As Integer
            If Not Integer.TryParse(Path.GetFileName(dir), id) Then Continue For
            Try
                ' cmdline holds the process's arguments separated by NUL characters, so Contains
                ' finds the log's full path among them.
                If File.ReadAllText(Path.Combine(dir, "cmdline")).Contains(FileName) Then found.Add(id)
            Catch ex As IOException
                ' the process has ended
            End Try
        Next
        Return found.ToArray()
    End Function
End Class

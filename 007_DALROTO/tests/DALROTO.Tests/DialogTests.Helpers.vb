Imports System.Net
Imports System.Net.Sockets
Imports Xunit

' The tests drive windows, and Mono's Windows Forms wants one at a time: no two test classes run
' at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Dialogs
    ''' <summary>
    ''' Runs the dialog modally, as the program shows it (again, for the ones it keeps); Drive runs
    ''' once it is shown, and the dialog must close then. An exception in Drive closes the dialog and is thrown
    ''' again here. So that nothing holds the run, a dialog still open 5 s after Drive returned, a
    ''' message box of this thread that no MessageBoxes answers and another modal window of this
    ''' thread left open for 10 s are closed, and fail the test.
    ''' </summary>
    Public Function ShowDriven(ByVal Dialog As Form, ByVal Drive As Action, Optional ByVal Owner As IWin32Window = Nothing) As DialogResult
        Dim failure As Exception = Nothing
        Dim driven As DateTime = DateTime.MaxValue
        Dim shown As EventHandler = Nothing
        shown = Sub()
                    If Not Dialog.Visible Then Return
                    RemoveHandler Dialog.VisibleChanged, shown
                    Dialog.BeginInvoke(New Action(Sub()
                                                      Try
                                                          ' Let the dialog finish showing its controls first.
                                                          Application.DoEvents()
                                                          Drive()
                                                      Catch ex As Exception
                                                          failure = ex
                                                          Dialog.Close()
                                                      Finally
                                                          driven = DateTime.Now
                                                      End Try
                                                  End Sub))
                End Sub
        AddHandler Dialog.VisibleChanged, shown
        Dim fail As Action(Of String) = Sub(why) failure = If(failure, New Exception(why))
        Dim seen As New Dictionary(Of Form, DateTime)
        Dim result As DialogResult
        Using guard As New Timer With {.Interval = 250}
            AddHandler guard.Tick, Sub()
                                       If Not MessageBoxes.Answering Then
                                           For Each text As String In MessageBoxes.Answer()
                                               fail("A message box was raised: " & text)
                                           Next
                                       End If
                                       For Each other As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                           If other Is Dialog OrElse Not other.Visible OrElse Not other.Modal OrElse other.InvokeRequired Then Continue For
                                           If Not seen.ContainsKey(other) Then seen(other) = DateTime.Now
                                           If DateTime.Now - seen(other) < TimeSpan.FromSeconds(10) Then Continue For
                                           fail("A window was left open: " & other.Text)
                                           other.Close()
                                       Next
                                       If Dialog.Visible And DateTime.Now - driven > TimeSpan.FromSeconds(5) Then
                                           fail("The dialog was left open.")
                                           Dialog.Close()
                                       End If
                                   End Sub
            guard.Start()
            result = Dialog.ShowDialog(Owner)
        End Using
        If driven = DateTime.MaxValue Then fail("The dialog closed (" & result.ToString() & ") before it was driven.")
        If failure IsNot Nothing Then Throw New Exception("The dialog failed: " & failure.ToString(), failure)
        Return result
    End Function

    ''' <summary>
    ''' Runs a test's windows on a thread of its own (for one that makes its own main window, whose
    ''' constructor names its thread); an exception there is thrown again here.
    ''' </summary>
    Public Sub OnOwnThread(ByVal Work As Action)
        Dim failure As Exception = Nothing
        Dim worker As New Threading.Thread(Sub()
                                               Try
                                                   Work()
                                               Catch ex As Exception
                                                   failure = ex
                                               End Try
                                           End Sub)
        worker.Start()
        worker.Join()
        If failure IsNot Nothing Then Throw New Exception("The test's thread failed: " & failure.ToString(), failure)
    End Sub

    Private _MainWindow As SpeakerNetForm

    ''' <summary>
    ''' One main window (not shown) for the dialogs that are handed it. Its constructor names the
    ''' thread it runs on, which can be done once a thread, so it is made on a thread of its own.
    ''' </summary>
    Public Function MainWindow() As SpeakerNetForm
        If _MainWindow Is Nothing Then OnOwnThread(Sub() _MainWindow = New SpeakerNetForm)
        Return _MainWindow
    End Function

    ''' <summary>
    ''' A click of the left mouse button on a control: Click, then MouseClick.
    ''' </summary>
    Public Sub ClickOn(ByVal Target As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, {EventArgs.Empty})
        GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
    End Sub

    ''' <summary>
    ''' A click where the target is shown (its middle, or At in its client coordinates), as a user's
    ''' click lands: on the visible control on top at that point of its window, which must be the
    ''' target. It gets MouseDown at that point, then the click (ClickOn).
    ''' </summary>
    Public Sub ClickWhereShown(ByVal Target As Control, Optional ByVal At As Point? = Nothing)
        Dim onScreen As Point = Target.PointToScreen(If(At, New Point(Target.Width \ 2, Target.Height \ 2)))
        Dim landed As Control = Target.FindForm()
        Dim inner As Control = landed
        While inner IsNot Nothing
            landed = inner
            inner = landed.GetChildAtPoint(landed.PointToClient(onScreen), GetChildAtPointSkip.Invisible)
        End While
        Assert.True(landed Is Target, Target.Name & " is not on top where it is shown; a click there lands on " & landed.GetType().Name & " " & landed.Name & ".")
        Dim point As Point = landed.PointToClient(onScreen)
        GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(landed, {New MouseEventArgs(MouseButtons.Left, 1, point.X, point.Y, 0)})
        ClickOn(landed)
    End Sub

    Public Const WM_KEYDOWN As Integer = &H100, WM_CHAR As Integer = &H102, WM_LBUTTONDOWN As Integer = &H201, WM_LBUTTONUP As Integer = &H202, WM_LBUTTONDBLCLK As Integer = &H203

    ''' <summary>
    ''' A mouse or key message as the program's message loop hands it to a control: to the message filters first, a
    ''' key then to the control's key handling (Tab, Return), and then to the control. At is in its client coordinates.
    ''' </summary>
    Public Sub Deliver(ByVal Target As Control, ByVal Msg As Integer, ByVal WParam As Integer, Optional ByVal At As Point = Nothing)
        Dim m As Message = Message.Create(Target.Handle, Msg, New IntPtr(WParam), New IntPtr(At.Y << 16 Or At.X))
        If Application.FilterMessage(m) Then Return
        If Msg = WM_KEYDOWN AndAlso Target.PreProcessControlMessage(m) = PreProcessControlState.MessageProcessed Then Return
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, {m})
    End Sub

    ''' <summary>
    ''' A click on the up or down arrow of a NumericUpDown or DomainUpDown.
    ''' </summary>
    Public Sub ClickArrow(ByVal Box As UpDownBase, ByVal Up As Boolean)
        Dim arrows As Control = Box.Controls.Cast(Of Control).Single(Function(c) Not TypeOf c Is TextBox)
        Dim At As New Point(arrows.Width \ 2, If(Up, arrows.Height \ 4, arrows.Height * 3 \ 4))
        Deliver(arrows, WM_LBUTTONDOWN, 1, At)
        Deliver(arrows, WM_LBUTTONUP, 0, At)
    End Sub

    ''' <summary>
    ''' A click in the text of a NumericUpDown or DomainUpDown, text typed into it, then the key (Tab, Return). Mono
    ''' hands a press within the double-click time of the one before at the same place on as WM_LBUTTONDBLCLK.
    ''' </summary>
    Public Sub TypeInto(ByVal Box As UpDownBase, ByVal Text As String, ByVal Key As Keys, Optional ByVal Press As Integer = WM_LBUTTONDOWN)
        Dim edit As TextBox = Box.Controls.OfType(Of TextBox).Single
        Deliver(edit, Press, 1, New Point(5, 5))
        Deliver(edit, WM_LBUTTONUP, 0, New Point(5, 5))
        edit.Text = Text
        Deliver(edit, WM_KEYDOWN, Key)
    End Sub

    ''' <summary>
    ''' Keys pressed on the focused control as Mono's message loop hands them on (see Deliver): each its WM_KEYDOWN, a
    ''' digit then its WM_CHAR; Shift is down (in Mono's X11 key state) for a key given with Keys.Shift.
    ''' </summary>
    Public Sub PressKeys(ByVal Target As Control, ByVal ParamArray KeyData() As Keys)
        Dim keyboard As Object = Type.GetType("System.Windows.Forms.XplatUIX11, System.Windows.Forms").GetField("Keyboard", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        Dim state As Byte() = keyboard.GetType().GetField("key_state_table", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(keyboard)
        For Each key As Keys In KeyData
            state(Keys.ShiftKey) = If(key.HasFlag(Keys.Shift), &H80, 0)
            Deliver(Target, WM_KEYDOWN, key And Keys.KeyCode)
            If key >= Keys.D0 And key <= Keys.D9 Then Deliver(Target, WM_CHAR, key)
        Next
        state(Keys.ShiftKey) = 0
    End Sub

    Public Sub DoubleClickOn(ByVal Target As Control)
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' A control of the dialog by its name, for the ones the designer made Private.
    ''' </summary>
    Public Function Child(Of T As Control)(ByVal Parent As Control, ByVal Name As String) As T
        Return CType(Parent.Controls.Find(Name, True).Single(), T)
    End Function
End Module

''' <summary>
''' Drives the first dialog of type T that the program itself opens (modally) on this thread while
''' this lives; an exception in Drive closes that dialog and is thrown again at Dispose, and so is
''' a dialog that Drive leaves open (closed 5 s after Drive returned, or at Dispose).
''' </summary>
Public Class WhenShown(Of T As Form)
    Implements IDisposable

    Public Ran As Boolean
    Private Failure As Exception
    Private ReadOnly Drive As Action(Of T)
    Private Dialog As T
    Private Driven As DateTime
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    Public Sub New(ByVal Drive As Action(Of T))
        Me.Drive = Drive
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        If Ran Then
            If DateTime.Now - Driven > TimeSpan.FromSeconds(5) Then CloseLeftOpen()
            Return
        End If
        Dialog = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(d) d.Visible And Not d.InvokeRequired)
        If Dialog Is Nothing Then Return
        Ran = True
        Try
            Drive(Dialog)
        Catch ex As Exception
            Failure = ex
            Dialog.Close()
        End Try
        Driven = DateTime.Now
    End Sub

    Private Sub CloseLeftOpen()
        Ticker.Stop()
        If Dialog Is Nothing OrElse Not Dialog.Visible Then Return
        Failure = If(Failure, New Exception("The dialog was left open."))
        Dialog.Close()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseLeftOpen()
        Ticker.Dispose()
        If Failure IsNot Nothing Then Throw New Exception("The dialog failed: " & Failure.ToString(), Failure)
    End Sub
End Class

''' <summary>
''' Puts the startup folder's preferences.rhp back as it was (or away) when disposed, for tests that
''' let a dialog write it.
''' </summary>
Public Class PreferencesFileKept
    Implements IDisposable

    Private ReadOnly File As String = IO.Path.Combine(Application.StartupPath, "preferences.rhp")
    Private ReadOnly Before As Byte() = If(IO.File.Exists(File), IO.File.ReadAllBytes(File), Nothing)

    Public Sub Dispose() Implements IDisposable.Dispose
        If Before Is Nothing Then IO.File.Delete(File) Else IO.File.WriteAllBytes(File, Before)
    End Sub
End Class

''' <summary>
''' Answers the message boxes that a dialog shows while a test drives it with their first button
''' (OK, or Yes) and keeps their texts. Create it on the test's thread, before the dialog is driven;
''' boxes of other threads are left alone. Those of this thread still open at Dispose are answered
''' then.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable

    <ThreadStatic> Private Shared Alive As Integer
    Public ReadOnly Texts As New List(Of String)
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    Public Sub New()
        Alive += 1
        Ticker.Start()
    End Sub

    ''' <summary>
    ''' Whether a MessageBoxes of this thread answers its boxes.
    ''' </summary>
    Public Shared ReadOnly Property Answering As Boolean
        Get
            Return Alive > 0
        End Get
    End Property

    <ThreadStatic> Private Shared Answered As List(Of Form)

    ''' <summary>
    ''' Answers the open message boxes of this thread with their first button; their texts. A box
    ''' that its button left open is closed.
    ''' </summary>
    Public Shared Function Answer() As List(Of String)
        Dim texts As New List(Of String)
        If Answered Is Nothing Then Answered = New List(Of Form)
        Answered.RemoveAll(Function(b) Not b.Visible)
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not box.GetType().Name.StartsWith("MessageBox") OrElse box.InvokeRequired OrElse Not box.Visible Then Continue For
            If Answered.Contains(box) Then
                box.Close()
                Continue For
            End If
            Answered.Add(box)
            Dim textField = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            texts.Add(If(textField Is Nothing, box.Text, CStr(textField.GetValue(box))))
            box.Controls.OfType(Of Button)().OrderBy(Function(b) b.TabIndex).First().PerformClick()
        Next
        Return texts
    End Function

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        Texts.AddRange(Answer())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
        Texts.AddRange(Answer())
        Alive -= 1
    End Sub
End Class

''' <summary>
''' An SMTP server on this machine that keeps each message it is given (envelope and data).
''' </summary>
Public Class SmtpSink
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Public ReadOnly Port As Integer
    Private ReadOnly Listener As New TcpListener(IPAddress.Loopback, 0)

    Public Sub New()
        Listener.Start()
        Port = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Threading.ThreadPool.QueueUserWorkItem(AddressOf Serve)
    End Sub

    Private Sub Serve(ByVal state As Object)
        Try
            Do
                Using client As TcpClient = Listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream(),
                      reader As New IO.StreamReader(stream), writer As New IO.StreamWriter(stream) With {.AutoFlush = True, .NewLine = vbCrLf}
                    Dim message As New Text.StringBuilder
                    writer.WriteLine("220 localhost")
                    Dim line As String = reader.ReadLine()
                    While line IsNot Nothing
                        message.AppendLine(line)
                        If line.StartsWith("DATA") Then
                            writer.WriteLine("354 go ahead")
                            line = reader.ReadLine()
                            While line <> "."
                                message.AppendLine(line)
                                line = reader.ReadLine()
                            End While
                            SyncLock Messages
                                Messages.Add(message.ToString())
                            End SyncLock
                            writer.WriteLine("250 kept")
                        ElseIf line.StartsWith("QUIT") Then
                            writer.WriteLine("221 bye")
                            Exit While
                        Else
                            writer.WriteLine("250 ok")
                        End If
                        line = reader.ReadLine()
                    End While
                End Using
            Loop
        Catch
            ' Dispose stopped the listener.
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Listener.Stop()
    End Sub
End Class

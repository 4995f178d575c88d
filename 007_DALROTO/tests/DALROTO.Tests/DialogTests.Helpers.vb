Imports System.Net
Imports System.Net.Sockets
Imports Xunit

' The tests drive windows, and Mono's Windows Forms wants one at a time: no two test classes run
' at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Dialogs
    ''' <summary>
    ''' Runs the dialog modally, as the program shows it (again, for the ones it keeps); Drive runs
    ''' once it is shown and must close it. An exception in Drive closes the dialog and is thrown
    ''' again here.
    ''' </summary>
    Public Function ShowDriven(ByVal Dialog As Form, ByVal Drive As Action, Optional ByVal Owner As IWin32Window = Nothing) As DialogResult
        Dim failure As Exception = Nothing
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
                                                      End Try
                                                  End Sub))
                End Sub
        AddHandler Dialog.VisibleChanged, shown
        Dim result As DialogResult = Dialog.ShowDialog(Owner)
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
''' Drives the first dialog of type T that the program itself opens (modally) while this lives;
''' an exception in Drive closes that dialog and is thrown again at Dispose.
''' </summary>
Public Class WhenShown(Of T As Form)
    Implements IDisposable

    Public Ran As Boolean
    Private Failure As Exception
    Private ReadOnly Drive As Action(Of T)
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    Public Sub New(ByVal Drive As Action(Of T))
        Me.Drive = Drive
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        Dim dialog As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(d) d.Visible And Not d.InvokeRequired)
        If dialog Is Nothing Then Return
        Ticker.Stop()
        Ran = True
        Try
            Drive(dialog)
        Catch ex As Exception
            Failure = ex
            dialog.Close()
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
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
''' boxes of other threads are left alone.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private WithEvents Ticker As New Timer With {.Interval = 50}

    Public Sub New()
        Ticker.Start()
    End Sub

    Private Sub Ticker_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Ticker.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If Not box.GetType().Name.StartsWith("MessageBox") Or box.InvokeRequired Then Continue For
            Dim textField = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            Texts.Add(If(textField Is Nothing, box.Text, CStr(textField.GetValue(box))))
            box.Controls.OfType(Of Button)().OrderBy(Function(b) b.TabIndex).First().PerformClick()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ticker.Dispose()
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

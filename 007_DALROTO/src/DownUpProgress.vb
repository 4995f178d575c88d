' Progress window that follows the worker component. Progress reports update the window title, the
' bar or the task label. On completion the form keeps the outcome and closes itself. Reports from
' another thread are re-posted to the UI thread with BeginInvoke before any control is touched.
' Result stays Nothing unless the work ended with no error and no cancellation.
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class DownUpProgress

    Private Delegate Sub progressDelegate(ByVal sender As Object, _
         ByVal e As ProgressChangedEventArgs)

    Public Sub New()
        InitializeComponent()
        Me.Cursor = Cursors.WaitCursor
        TaskLabel.Text = ""
    End Sub

    Private workerResult As Object = Nothing
    Public ReadOnly Property Result As Object
        Get
            Return workerResult
        End Get
    End Property

    Private Sub worker_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles worker.ProgressChanged
        If Me.InvokeRequired Then
            Me.BeginInvoke(New progressDelegate(AddressOf worker_ProgressChanged), _
                        New Object() {sender, e})
        Else
            ' A negative percentage with a state object renames the window. For example, -1 with
            ' "Uploading" sets the title and leaves the bar alone. An unchanged title is skipped
            ' so repeats do not force a refresh.
            If e.ProgressPercentage < 0 And e.UserState IsNot Nothing Then
                If Not (Me.Text = e.UserState.ToString) Then
                    Me.Text = e.UserState.ToString
                    Me.Refresh()
                End If
            Else
                Dim DoUpdate As Boolean = False
                If ProgressBar.Value <> e.ProgressPercentage Then
                    ProgressBar.Value = e.ProgressPercentage
                    DoUpdate = True
                End If
                If Not (e.UserState Is Nothing) Then
                    TaskLabel.Text = e.UserState.ToString
                    DoUpdate = True
                End If
                If DoUpdate Then Me.Invalidate()
            End If
        End If
    End Sub

    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles worker.RunWorkerCompleted
        ' An error or cancellation still closes the window but leaves Result as Nothing.
        If e.Error Is Nothing AndAlso Not e.Cancelled Then workerResult = e.Result
        Me.Close()
    End Sub

    Private Sub DownUpProgress_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Me.BringToFront()
    End Sub
End Class

Imports System.ComponentModel

''' <summary>
''' DownUpProgress for several devices at once: one line of text and one progress bar per serial
''' number (MAC address). A progress report whose text contains a device's serial moves that
''' device's line; other reports move the line reported last. The form closes itself when the
''' worker completes and keeps the worker's result, as text, in Result.
''' </summary>
Public Class MultiProgress

    Private Delegate Sub progressDelegate(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)

    Private ReadOnly Serials As List(Of String)
    Private ReadOnly TaskLabels As New List(Of Label)
    Private ReadOnly ProgressBars As New List(Of ProgressBar)
    Private CurrentDevice As Integer = 0

    Public Sub New(ByVal SerialNumbers As List(Of String))
        InitializeComponent()
        Me.Cursor = Cursors.WaitCursor
        Serials = SerialNumbers
        For Each Serial As String In Serials
            Dim TaskLabel As New Label With {.Size = New Size(280, 30), .TextAlign = ContentAlignment.MiddleCenter, .Text = "[" & Serial & "]"}
            Dim Bar As New ProgressBar With {.Size = New Size(280, 18), .Style = ProgressBarStyle.Continuous}
            TaskLabels.Add(TaskLabel)
            ProgressBars.Add(Bar)
            DevicePanel.Controls.Add(TaskLabel)
            DevicePanel.Controls.Add(Bar)
        Next
    End Sub

    Private workerResult As String = ""
    ''' <summary>
    ''' Empty until the worker has completed, and when it gave no result.
    ''' </summary>
    Public ReadOnly Property Result As String
        Get
            Return workerResult
        End Get
    End Property

    ''' <summary>
    ''' Progress can arrive off the UI thread, so the call is re-posted through BeginInvoke.
    ''' </summary>
    Private Sub worker_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles worker.ProgressChanged
        If Me.InvokeRequired Then
            Me.BeginInvoke(New progressDelegate(AddressOf worker_ProgressChanged), New Object() {sender, e})
            Exit Sub
        End If
        Dim Text As String = If(e.UserState Is Nothing, "", e.UserState.ToString)
        For i As Integer = 0 To Serials.Count - 1
            If Serials(i) <> "" AndAlso Text.Contains(Serials(i)) Then
                CurrentDevice = i
                Exit For
            End If
        Next
        If CurrentDevice >= ProgressBars.Count Then Exit Sub
        ProgressBars(CurrentDevice).Value = Math.Max(0, Math.Min(100, e.ProgressPercentage))
        If Text <> "" Then TaskLabels(CurrentDevice).Text = Text
        Me.Invalidate()
    End Sub

    Private Sub worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles worker.RunWorkerCompleted
        If e.Error Is Nothing Then workerResult = CStr(e.Result) Else workerResult = "Error: " & e.Error.Message
        Me.Close()
    End Sub

    Private Sub MultiProgress_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Me.BringToFront()
    End Sub
End Class

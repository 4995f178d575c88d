''' <summary>
''' Mono's WindowsFormsSynchronizationContext posts every call (a BackgroundWorker's progress and
''' completion among them) through one control, made on the thread that first uses the type. The
''' fixtures' window threads end with their collections, so that control is made here first, on a
''' thread that runs a message loop for the whole test run.
''' </summary>
Public Module UiContext
    Private Started As Boolean

    Public Sub Ensure()
        SyncLock GetType(UiContext)
            If Started Then Exit Sub
            Started = True
            Dim ready As New Threading.ManualResetEvent(False)
            Dim loopThread As New Threading.Thread(Sub()
                                                       Dim context As New WindowsFormsSynchronizationContext
                                                       ready.Set()
                                                       Application.Run()
                                                   End Sub)
            loopThread.IsBackground = True
            loopThread.SetApartmentState(Threading.ApartmentState.STA)
            loopThread.Start()
            ready.WaitOne()
        End SyncLock
    End Sub
End Module

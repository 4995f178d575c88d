Namespace My

    ' The following events are available for MyApplication:
    ' Startup, Shutdown, UnhandledException, StartupNextInstance, NetworkAvailabilityChanged.
    Partial Friend Class MyApplication

        ''' <summary>
        ''' The number boxes take clicks on their arrows, Tab and double-clicks as on Windows (UpDownInput).
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            System.Windows.Forms.Application.AddMessageFilter(New UpDownInput)
        End Sub

        ''' <summary>
        ''' Last stop for an exception nobody caught: the main form is marked as crashed (its close
        ''' prompts then offer only Yes or No), the exception is logged and shown in the bug report
        ''' dialog, and the application exits. The Throw Exception menu item calls this directly.
        ''' </summary>
        Friend Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Dim mainWindow As SpeakerNetForm = TryCast(Me.MainForm, SpeakerNetForm)
            If mainWindow IsNot Nothing Then mainWindow.Crashed = True
            GlobalFunctions.Log("Unhandled exception: " & e.Exception.ToString)
            Dim report As New ReportBug(e.Exception)
            report.ShowDialog()
            e.ExitApplication = True
        End Sub

    End Class

End Namespace

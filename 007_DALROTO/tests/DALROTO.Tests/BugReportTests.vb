Imports System.Xml
Imports Xunit

''' <summary>
''' The crash report (shown for an unhandled exception) and Help › Send Error Report(s), against
''' the stand-in tracker that BUGZPROXY_SERVER points at. Both use RHAONerrors.bug in the startup
''' folder, so they run one after the other.
''' </summary>
<Collection("Bug reports")>
Public Class BugReportTests
    ''' <summary>
    ''' Saved reports land here. ReportBug's save button writes each one as a bug element under the
    ''' bugzilla root, and SendBugReports empties the file once they are sent, so the tests share
    ''' the file.
    ''' </summary>
    Private ReadOnly SavedReports As String = IO.Path.Combine(Application.StartupPath, "RHAONerrors.bug")

    ''' <summary>
    ''' The stand-in tracker on a free port (not yet started) and BUGZPROXY_SERVER pointing at it,
    ''' until Dispose stops it and clears the setting.
    ''' </summary>
    Private NotInheritable Class TrackerSetting
        Implements IDisposable

        Public ReadOnly Tracker As BugTracker.Tracker

        Public Sub New()
            ' Port 0 has the system pick a free loopback port, which the probe releases at once so
            ' that Tracker can bind it when a test starts it.
            Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            probe.Start()
            Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
            probe.Stop()
            Tracker = New BugTracker.Tracker(port)
            Environment.SetEnvironmentVariable("BUGZPROXY_SERVER", "127.0.0.1:" & port)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Tracker.Stop()
            ' Nothing removes the variable, so later tests see no tracker.
            Environment.SetEnvironmentVariable("BUGZPROXY_SERVER", Nothing)
        End Sub
    End Class

    ''' <summary>
    ''' Thrown and caught so that the exception carries a stack trace like a real crash, and its
    ''' message ends up in the report.
    ''' </summary>
    Private Function Crash() As Exception
        Try
            Throw New InvalidOperationException("The canvas lost its tiles")
        Catch ex As Exception
            Return ex
        End Try
    End Function

    <Fact>
    Public Sub ACrashReportGoesToTheTracker()
        ' Declared outside Using so that Tracker.Bugs can still be read after Dispose has stopped
        ' the tracker.
        Dim server As New TrackerSetting
        Using server
            server.Tracker.Start()
            Using boxes As New MessageBoxes
                Dim report As New ReportBug(Crash())
                ShowDriven(report, Sub()
                                       Child(Of TextBox)(report, "nameBox").Text = "Tester"
                                       Child(Of Button)(report, "submitButton").PerformClick()
                                   End Sub)
                ' One box with the success text, and the dialog closed after submit, or ShowDriven
                ' would fail the test.
                Assert.Equal({"Error Report sent successfully."}, boxes.Texts)
            End Using
        End Using
        Dim bug = server.Tracker.Bugs.Single()
        Assert.Equal("DALROTO GUI", bug("product"))
        Assert.Equal("1.6.1", bug("version"))
        ' The summary names the exception's full type.
        Assert.Equal("Crash Report (System.InvalidOperationException)", bug("summary"))
        Assert.Contains("Name: Tester", CStr(bug("description")))
        Assert.Contains("The canvas lost its tiles", CStr(bug("description")))
    End Sub

    <Fact>
    Public Sub AReportIsKeptWhenNoTrackerAnswersAndSentLater()
        IO.File.Delete(SavedReports)
        Dim saved As New XmlDocument
        Dim server As New TrackerSetting
        Using server
            ' The tracker is not started yet, so nothing answers on its port and the send fails.
            Using boxes As New MessageBoxes
                Dim report As New ReportBug(Crash())
                ShowDriven(report, Sub()
                                       Child(Of Button)(report, "submitButton").PerformClick()
                                       ' A failed send leaves the report dialog open, so the
                                       ' report can still be saved from it.
                                       Assert.True(report.Visible)
                                       Child(Of Button)(report, "saveButton").PerformClick()
                                   End Sub)
                Assert.StartsWith("Error occurred sending Report:", boxes.Texts(0))
                Assert.StartsWith("Error Report saved successfully.", boxes.Texts(1))
            End Using
            saved.Load(SavedReports)
            Assert.Equal("Crash Report (System.InvalidOperationException)", saved.SelectSingleNode("/bugzilla/bug/summary").InnerText)

            server.Tracker.Start()
            Using boxes As New MessageBoxes
                Dim sender As New SendBugReports
                ShowDriven(sender, Sub()
                                       ' Enabled because the saved file holds one report.
                                       Assert.True(Child(Of Button)(sender, "sendButton").Enabled)
                                       Child(Of Button)(sender, "sendButton").PerformClick()
                                       ' Closed here, as ShowDriven fails a dialog that is left
                                       ' open.
                                       sender.Close()
                                   End Sub)
                Assert.Equal({"1 Error Report(s) successfully sent."}, boxes.Texts)
            End Using
        End Using
        Assert.Equal("Crash Report (System.InvalidOperationException)", server.Tracker.Bugs.Single()("summary"))
        saved.Load(SavedReports)
        ' Sending emptied the file down to its root element.
        Assert.Equal(0, saved.DocumentElement.ChildNodes.Count)
        IO.File.Delete(SavedReports)
    End Sub
End Class

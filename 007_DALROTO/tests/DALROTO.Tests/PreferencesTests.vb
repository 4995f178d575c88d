Imports Xunit

''' <summary>
''' Preferences, opened on the program's comm controller as Options › Preferences opens it.
''' </summary>
<Collection("Device simulator")>
Public Class PreferencesTests
    ''' <summary>
    ''' The shared simulator fixture supplies the comm controller that the dialog is built on.
    ''' </summary>
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
    End Sub

    <Fact>
    Public Sub EveryTabIsKeptInThePreferencesFile()
        ' MainPreferences is shared across tests, so each value that TabsKept changes is saved
        ' here and put back in Finally.
        With MainPreferences
            Dim measurement = .Measurement, delay = .PowerOnDelay, logSize = .ErrorLogSize, installation = .InstallationName, testing = .AllowTesting, ear = .EarHeight
            Try
                Using New PreferencesFileKept
                    TabsKept()
                End Using
            Finally
                .Measurement = measurement : .PowerOnDelay = delay : .ErrorLogSize = logSize
                .InstallationName = installation : .AllowTesting = testing : .EarHeight = ear
            End Try
        End With
    End Sub

    Private Sub TabsKept()
        ' The dialog is built on the program's comm controller, as the Options menu builds it.
        Dim dlg As New PreferencesMenu(F.Logic.CommController)
        Dim result = ShowDriven(dlg, Sub()
                                         dlg.RadioTempC.Checked = True
                                         ' Index 3 of the power-on sequence list is expected to
                                         ' read back as a delay of 1500.
                                         dlg.PowerOnSeqDrop.SelectedIndex = 3
                                         dlg.MaxLogSizeCombo.SelectedItem = "10MB"
                                         dlg.InstallationName.Text = "Hall"
                                         ' Inverting the current value makes the tick a real
                                         ' change, whichever way it starts.
                                         dlg.CheckAllowTests.Checked = Not MainPreferences.AllowTesting
                                         ' The ear-height box is found by its control name, and
                                         ' "1.70" must read back as 1.7 to two places.
                                         Child(Of TextBox)(dlg, "textBoxEarHeight").Text = "1.70"
                                         dlg.OKButton.PerformClick()
                                     End Sub)
        Assert.Equal(DialogResult.OK, result)
        ' OK only updates MainPreferences in memory. WritePrefs writes them out and a fresh Prefs
        ' reads them back, so each assertion checks what was stored rather than the in-memory
        ' object.
        MainPreferences.WritePrefs()
        Dim saved As New RCData.Prefs
        saved.ReadPrefs()
        ' Choosing Celsius is expected to store the metric measurement system.
        Assert.Equal(RCData.Prefs.MeausurementSystem.Metric, saved.Measurement)
        Assert.Equal(1500, saved.PowerOnDelay)
        Assert.Equal(RCData.Prefs.LogSize.MB_10, saved.ErrorLogSize)
        Assert.Equal("Hall", saved.InstallationName)
        Assert.Equal(MainPreferences.AllowTesting, saved.AllowTesting)
        Assert.Equal(1.7, saved.EarHeight, 2)
    End Sub

    <Fact>
    Public Sub TheTestEmailGoesToTheSmtpServer()
        ' Notifiees go into the preferences at once; Cancel keeps them, so the test takes its own away.
        Dim kept As New List(Of RCData.Prefs.NotifyMe)(MainPreferences.Notifications)
        Try
            ' SmtpSink receives the mail on a local port and records the SMTP exchange;
            ' MessageBoxes collects the texts of message boxes instead of showing them.
            Using sink As New SmtpSink, boxes As New MessageBoxes
                Dim dlg As New PreferencesMenu(F.Logic.CommController)
                Dim trayKept As Boolean
                ShowDriven(dlg, Sub()
                                    dlg.CheckUseSysTray.Checked = True
                                    dlg.CheckMinimizeToSysTray.Checked = True
                                    dlg.PrefsTabs.SelectedTab = dlg.ErrorNotifTab
                                    dlg.NewNotifName.Text = "Desk"
                                    dlg.NewNotifEmail.Text = "desk@example.com"
                                    dlg.AddNotifButton.PerformClick()
                                    ' The new notifiee is selected by name, so the test email is
                                    ' addressed to it.
                                    dlg.Notifiees.SelectedIndex = dlg.Notifiees.Items.IndexOf("Desk")
                                    dlg.SMTPHost.Text = "127.0.0.1"
                                    dlg.SMTPPort.Text = sink.Port.ToString()
                                    dlg.SMTPAuthCheck.Checked = False
                                    dlg.SendTestEmail.PerformClick()
                                    ' The box disabled the dialog while it was up (Mono); the tray ticks stay.
                                    trayKept = dlg.CheckUseSysTray.Checked And dlg.CheckMinimizeToSysTray.Checked
                                    dlg.Cancel_Button.PerformClick()
                                End Sub)
                Assert.Contains("Send successful. Please check your Inbox!", boxes.Texts)
                Assert.True(trayKept, "The message box unticked Minimize to System Tray.")
                Assert.Contains("RCPT TO:<desk@example.com>", sink.Messages.Single())
                Assert.Contains("Testing, Testing... 1, 2, 3...", sink.Messages.Single())
            End Using
        Finally
            ' Adding a notifiee changes the shared list at once and Cancel keeps it, so the saved
            ' list is restored in full.
            MainPreferences.Notifications.Clear()
            MainPreferences.Notifications.AddRange(kept)
        End Try
    End Sub

    ''' <summary>
    ''' Cancel with a start address that ends in .0: the message keeps the dialog open, and Cancel's
    ''' reload lists each notifiee once, at the index of its entry.
    ''' </summary>
    <Fact>
    Public Sub CancelListsEachNotifieeOnce()
        Dim kept As New List(Of RCData.Prefs.NotifyMe)(MainPreferences.Notifications)
        Try
            Using boxes As New MessageBoxes
                Dim dlg As New PreferencesMenu(F.Logic.CommController)
                Dim listed As String() = Nothing
                ShowDriven(dlg, Sub()
                                    dlg.PrefsTabs.SelectedTab = dlg.ErrorNotifTab
                                    dlg.NewNotifName.Text = "Desk"
                                    dlg.NewNotifEmail.Text = "desk@example.com"
                                    dlg.AddNotifButton.PerformClick()
                                    dlg.CheckRHAONDHCP.Checked = False
                                    ' An address ending in .0 makes the first Cancel show its
                                    ' message and leave the dialog open; the list is captured
                                    ' after that Cancel's reload.
                                    dlg.IPstart.Text = "192.168.1.0"
                                    dlg.Cancel_Button.PerformClick()
                                    listed = dlg.Notifiees.Items.Cast(Of String).ToArray()
                                    dlg.Cancel_Button.PerformClick()
                                End Sub)
                Assert.Contains("IP Addresses ending with .0 are invalid. Please start with .1 or above.", boxes.Texts)
                ' The expected names come from MainPreferences after the dialog, so the added
                ' notifiee is counted, and each entry must appear exactly once, in list order.
                Assert.Equal(MainPreferences.Notifications.Select(Function(n) n.Name).ToArray(), listed)
            End Using
        Finally
            MainPreferences.Notifications.Clear()
            MainPreferences.Notifications.AddRange(kept)
        End Try
    End Sub
End Class

Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The access guard: the password dialog (Options › Password) sets the level passwords, the
''' operator's permission bits and the speakers' lock; the start-up sign-in checks a typed password
''' against the stored ones. Each test leaves the registry without passwords, as a fresh install.
''' </summary>
<Collection("Device simulator")>
Public Class PasswordTests
    ''' <summary>
    ''' Simulator address of the amp that the third tab locks and unlocks; the Pump conditions and
    ''' the final assertion read this device's password.
    ''' </summary>
    Private Const AmpMAC As String = "001BDE0A1001"
    ''' <summary>
    ''' Registry path under HKEY_LOCAL_MACHINE where the level passwords are kept as hashes in the
    ''' values Designer, Operator and Supervisor; both tests read and write it directly.
    ''' </summary>
    Private Const Key As String = "SOFTWARE\Velletec-Privivio\DALROTO"
    Private ReadOnly F As TileFixture

    Public Sub New(ByVal Fixture As TileFixture)
        F = Fixture
    End Sub

    ''' <summary>
    ''' Returns the registry to the no-password state: a missing key returns early, and DeleteValue
    ''' with False skips an absent value, so it can run before and after any test.
    ''' </summary>
    Private Shared Sub ForgetPasswords()
        Using values As RegistryKey = Registry.LocalMachine.OpenSubKey(Key, True)
            If values Is Nothing Then Return
            For Each name As String In {"Designer", "Operator", "Supervisor"}
                values.DeleteValue(name, False)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Puts the same text in the new-password box and its confirmation before clicking set, so the
    ''' two entries match when the dialog compares them.
    ''' </summary>
    Private Shared Sub SetPassword(ByVal NewPassword As TextBox, ByVal Again As TextBox, ByVal SetButton As Button, ByVal Password As String)
        NewPassword.Text = Password
        Again.Text = Password
        SetButton.PerformClick()
    End Sub

    <Fact>
    Public Sub PasswordsLevelsBitsAndTheSpeakerLock()
        ' Clearing the passwords first lets the dialog open with its tabs shown; the second test
        ' shows that with passwords stored, the tabs stay hidden until one is authenticated.
        ForgetPasswords()
        Dim main As SpeakerNetForm = MainWindow()
        Dim system As New RCData.CGroup
        Dim amp As RCData.IAmp = RCData.AmpFactory.CreateUnit(AmpMAC, F.Logic.CommController)
        ' An empty device password makes the amp unlocked, so its name can be picked from
        ' UnlockedBoxes.
        amp.Password = ""
        system.AddToGroup(amp)
        ' The mute permission is saved so the test can flip it and restore it in Finally.
        Dim mutes As Boolean = OperatorDetails.Mutes
        Try
            Using boxes As New MessageBoxes
                Dim dlg As New PasswordProtect(main, system)
                ShowDriven(dlg, Sub()
                                    dlg.TabPassControls.SelectedIndex = 0
                                    SetPassword(dlg.NewDesignerPassword, dlg.NewDesignerPassword2, dlg.SetNewDesignerButton, "desk")
                                    SetPassword(dlg.NewOperatorPassword, dlg.NewOperatorPassword2, dlg.SetNewOperatorButton, "stage")
                                    SetPassword(dlg.NewSupervisorPassword, dlg.NewSupervisorPassword2, dlg.SetNewSupervisorButton, "house")
                                    dlg.TabPassControls.SelectedIndex = 1
                                    dlg.OpCheckMutes.Checked = Not mutes
                                    dlg.ApplyOperatorAccess.PerformClick()
                                    dlg.TabPassControls.SelectedIndex = 2
                                    dlg.UnlockedBoxes.SelectedItem = amp.Name
                                    dlg.BoxPassword.Text = "1234"
                                    dlg.LockSpeakerButton.PerformClick()
                                    ' The lock reaches the device asynchronously, so Pump waits,
                                    ' with a limit of 5, until the simulator holds the new
                                    ' password.
                                    TileFixture.Pump(Function() F.Sim.Device(AmpMAC).Amp.Password = "1234", 5)
                                    dlg.LockedBoxes.SelectedItem = amp.Name
                                    ' A wrong password leaves the lock in place. It produces the
                                    ' dialog's only message box, "Password Incorrect.", which is
                                    ' checked after the dialog closes.
                                    dlg.BoxPassword.Text = "4321"
                                    dlg.UnlockSpeakerButton.PerformClick()
                                    Assert.Equal("1234", F.Sim.Device(AmpMAC).Amp.Password)
                                    dlg.BoxPassword.Text = "1234"
                                    dlg.UnlockSpeakerButton.PerformClick()
                                    ' The matching password clears the device password to empty.
                                    TileFixture.Pump(Function() F.Sim.Device(AmpMAC).Amp.Password = "", 5)
                                    dlg.TabPassControls.SelectedIndex = 0
                                    ' Applying the operator radio sets the main window's access
                                    ' level, which is checked after the dialog.
                                    dlg.CurOperatorRadio.Checked = True
                                    dlg.ApplyAccessButton.PerformClick()
                                    dlg.OKButton.PerformClick()
                                End Sub)
                Assert.Equal({"Password Incorrect."}, boxes.Texts)
            End Using
            ' The dialog stores the hash of the operator password, not its text, so the expected
            ' value is computed with GetHashForString.
            Assert.Equal(GetHashForString("stage"), My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & Key, "Operator", ""))
            Assert.Equal(Not mutes, OperatorDetails.Mutes)
            Assert.Equal("", F.Sim.Device(AmpMAC).Amp.Password)
            Assert.Equal(SpeakerNetForm.AccessLevel.OperatorLevel, main._AccessLevel)
        Finally
            OperatorDetails.Mutes = mutes
            ' Mutes is restored before SaveAccessDetails, so the saved access details carry the
            ' original permission again.
            SaveAccessDetails()
            ForgetPasswords()
        End Try
    End Sub

    ''' <summary>
    ''' With passwords set, the password dialog only asks for one (a supervisor's unlocks the
    ''' supervisor's part), and the sign-in grants the level of the password typed.
    ''' </summary>
    <Fact>
    Public Sub SignInGrantsTheLevelOfThePassword()
        Dim regKey As String = "HKEY_LOCAL_MACHINE\" & Key
        ' Seeding the three hashes makes the dialog open in its ask-for-a-password state.
        My.Computer.Registry.SetValue(regKey, "Designer", GetHashForString("desk"))
        My.Computer.Registry.SetValue(regKey, "Operator", GetHashForString("stage"))
        My.Computer.Registry.SetValue(regKey, "Supervisor", GetHashForString("house"))
        Try
            Dim main As SpeakerNetForm = MainWindow()
            Dim dlg As New PasswordProtect(main, New RCData.CGroup)
            ShowDriven(dlg, Sub()
                                Assert.False(dlg.TabPassControls.Visible)
                                dlg.PasswordText.Text = "house"
                                dlg.AuthenticateButton.PerformClick()
                                Assert.Equal("Supervisor-Level Password authenticated.", dlg.PassStatusLabel.Text)
                                ' The supervisor password enables the current-access box but not
                                ' the designer choice, so a supervisor cannot grant designer
                                ' level.
                                Assert.True(dlg.CurrentAccessBox.Enabled)
                                Assert.False(dlg.CurDesignerRadio.Enabled)
                                dlg.OKButton.PerformClick()
                            End Sub)

            Dim signIn As New PasswordSignIn(main)
            Dim result = ShowDriven(signIn, Sub()
                                                ' A near miss is refused with a status message and
                                                ' the sign-in stays open; the exact operator
                                                ' password then closes it with OK and sets operator
                                                ' level.
                                                signIn.PasswordText.Text = "stag"
                                                signIn.AuthenticateButton.PerformClick()
                                                Assert.Equal("Incorrect Password.", signIn.PassStatusLabel.Text)
                                                signIn.PasswordText.Text = "stage"
                                                signIn.AuthenticateButton.PerformClick()
                                            End Sub)
            Assert.Equal(DialogResult.OK, result)
            Assert.Equal(SpeakerNetForm.AccessLevel.OperatorLevel, main._AccessLevel)
        Finally
            ' Removing the seeded passwords returns the registry to the fresh-install state that
            ' the other tests in the collection expect.
            ForgetPasswords()
        End Try
    End Sub
End Class

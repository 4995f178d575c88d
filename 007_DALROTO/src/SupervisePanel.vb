' A panel docked into a host control that shows one amp's supervision state and turns clicks on
' its listen, gain, test, listener and log controls into public events for the owner to handle.
' The constructor adds the panel to the canvas and shows engineering and test controls according
' to the Engineering flag and the preferences. The owner calls SyncToAmp to refresh the readouts
' and one of the Set…Mode methods to apply permissions. The gain slider and up/down box mirror
' each other through one shared handler, and FocusLost lets a value typed into the box be
' committed when the box loses focus.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Threading
Imports System.Math

Public Class SupervisePanel

    ''' <summary>
    ''' Double buffering with all painting in WM_PAINT stops flicker when the status lights change.
    ''' Test buttons appear when either testing is allowed or Engineering is set.
    ''' </summary>
    Public Sub New(ByRef canvas As Control)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        Dock = DockStyle.Fill
        canvas.Controls.Add(Me)

        DuckerStatus.Visible = Engineering
        DuckerStatusTitle.Visible = Engineering
        TestLFButton.Visible = MainPreferences.AllowTesting Or Engineering
        TestMFButton.Visible = MainPreferences.AllowTesting Or Engineering
        TestHFButton.Visible = MainPreferences.AllowTesting Or Engineering
        TestWarningPanel.Visible = MainPreferences.AllowTesting Or Engineering
    End Sub

    Friend FocusLost As Boolean = False

    'ListenToMeClicked
    Public Event ListenToMeClicked(ByVal Listen As Boolean)
    Private Sub ListenToMeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListenToMeButton.Click
        ' The on/off state lives only in the button image, so a bitmap comparison picks the
        ' branch. The gain controls are enabled only while listening is on.
        If GlobalFunctions.BitMapEquals(ListenToMeButton.BackgroundImage, My.Resources.listen_on) Then
            ListenToMeButton.BackgroundImage = My.Resources.listen_off
            ListenerGainUpDown.Enabled = False
            ListenerGainSlider.Enabled = False
            RaiseEvent ListenToMeClicked(False)
        Else
            ListenToMeButton.BackgroundImage = My.Resources.listen_on
            ListenerGainUpDown.Enabled = True
            ListenerGainSlider.Enabled = True
            RaiseEvent ListenToMeClicked(True)
        End If
    End Sub

    'ListenerGain
    Public Event ListenerGain_Changed(ByVal NewGain As Double)
    Private Sub ListenerGain_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListenerGainSlider.ValueChanged, ListenerGainUpDown.ValueChanged
        ' The box skips the band from -98 to -51: stepping down from -50 snaps to -100, and
        ' stepping up from -100 lands on -99, which snaps back to -50. Setting Value raises this
        ' handler again, so each Return leaves the nested call to sync the slider and raise the
        ' event.
        If ListenerGainUpDown.Value <= -51 And ListenerGainUpDown.Value > -99 Then ListenerGainUpDown.Value = -100 : Return
        If ListenerGainUpDown.Value = -99 Then ListenerGainUpDown.Value = -50 : Return

        'if this is a user generated action or if the up/down box loses focus, update the other control.
        Dim TheControl As Control = sender
        ' Programmatic updates of the other control re-enter this handler without focus, so they
        ' neither echo back nor raise the event a second time.
        If TheControl.Focused Or FocusLost Then
            If TheControl.Equals(ListenerGainSlider) Then
                ListenerGainUpDown.Value = ListenerGainSlider.Value
            Else
                ' When the box holds -100, the slider is given -51 instead.
                If ListenerGainUpDown.Value = -100 Then
                    ListenerGainSlider.Value = -51
                Else
                    ListenerGainSlider.Value = Convert.ToInt32(ListenerGainUpDown.Value)
                End If
            End If
            RaiseEvent ListenerGain_Changed(Convert.ToDouble(ListenerGainUpDown.Value))
        End If
    End Sub

    'TestLFClicked
    Public Event TestLFClicked()
    Private Sub TestLFButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestLFButton.Click
        RaiseEvent TestLFClicked()
    End Sub

    'TestMFClicked
    Public Event TestMFClicked()
    Private Sub TestMFButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestMFButton.Click
        RaiseEvent TestMFClicked()
    End Sub

    'TestHFClicked
    Public Event TestHFClicked()
    Private Sub TestHFButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestHFButton.Click
        RaiseEvent TestHFClicked()
    End Sub

    'ListenerCheck_Changed
    Public Event ListenerCheck_Changed(ByVal MakeMeListener As Boolean)
    Private Sub ListenerCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListenerCheck.CheckedChanged
        'The monitor/listen button should be disabled if the box is checked
        ListenToMeButton.Enabled = Not ListenerCheck.Checked
        If ListenerCheck.Focused Then
            'fire the event
            RaiseEvent ListenerCheck_Changed(ListenerCheck.Checked)
        End If

    End Sub
    
    'ViewLogButtonClicked
    Public Event ViewLogButtonClicked()
    Private Sub ViewLogButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewLogButton.Click
        RaiseEvent ViewLogButtonClicked()
    End Sub

    ''' <summary>
    ''' Designer mode enables every listener control; the operator and supervisor modes enable them
    ''' from that role's Monitor and InputGain rights.
    ''' </summary>
    Public Sub SetDesignerMode()
        ListenToMeButton.Enabled = True
        ListenerCheck.Enabled = True
        ListenerGainSlider.Enabled = True
        ListenerGainUpDown.Enabled = True
    End Sub

    Public Sub SetOperatorMode()
        ListenToMeButton.Enabled = OperatorDetails.Monitor
        ListenerCheck.Enabled = OperatorDetails.Monitor
        ListenerGainSlider.Enabled = OperatorDetails.InputGain
        ListenerGainUpDown.Enabled = OperatorDetails.InputGain
    End Sub

    Public Sub SetSupervisorMode()
        ListenToMeButton.Enabled = SupervisorDetails.Monitor
        ListenerCheck.Enabled = SupervisorDetails.Monitor
        ListenerGainSlider.Enabled = SupervisorDetails.InputGain
        ListenerGainUpDown.Enabled = SupervisorDetails.InputGain
    End Sub

    ''' <summary>
    ''' Shows the amp's supervision state, as SupervisePanelIC does for a column: one status panel
    ''' per driver with its light, the alarm, relay, network and error status, the firmware and
    ''' the temperature.
    ''' </summary>
    Public Sub SyncToAmp(ByVal amp As RCData.IAmp)
        Dim StatusPanels As Panel() = {LFStatusPanel, MFStatusPanel, HFStatusPanel}
        Dim StatusLabels As AntiAliasLabel() = {LFStatusLabel, MFStatusLabel, HFStatusLabel}
        Dim GreenLights As Label() = {LFGreenLight, MFGreenLight, HFGreenLight}
        Dim RedLights As Label() = {LFRedLight, MFRedLight, HFRedLight}
        Dim Blown As Boolean() = {amp.LFBlown, amp.MFBlown, amp.HFBlown}
        ' Index 0, 1 and 2 pair the LF, MF and HF arrays. With two speaker names, for example,
        ' only the LF and MF panels stay visible.
        For Driver As Integer = 0 To 2
            ' Drivers the amp does not have are hidden; the others are named after its speakers.
            If amp.SpeakerNames IsNot Nothing Then
                StatusPanels(Driver).Visible = Driver < amp.SpeakerNames.Length
                If StatusPanels(Driver).Visible Then StatusLabels(Driver).Text = amp.SpeakerNames(Driver)
            End If
            ' An open driver shows red, a good one green, the same images the driver tests set.
            GreenLights(Driver).Image = If(Blown(Driver), My.Resources.supervise_black, My.Resources.supervise_green)
            RedLights(Driver).Image = If(Blown(Driver), My.Resources.supervise_red, My.Resources.supervise_black)
        Next

        ' Any other alarm value leaves the previous text in place.
        Select Case amp.CurAlarmStatus
            Case RCData.IAmp.AlarmStatus.Unknown
                VoltageStatus.Text = "UNKNOWN"
            Case RCData.IAmp.AlarmStatus.High
                VoltageStatus.Text = "HIGH"
            Case RCData.IAmp.AlarmStatus.Low
                VoltageStatus.Text = "LOW"
        End Select
        RelayStatus.Text = If(amp.FaultRelayOnStatus, "ON", "OFF")
        ' A NIC value other than 1 or 2 leaves the previous text in place.
        Select Case amp.NIC
            Case 1
                NICStatus.Text = "PRIMARY"
            Case 2
                NICStatus.Text = "SECONDARY"
        End Select
        ' Only the low byte of the code is shown, and no code keeps "NONE".
        If amp.ErrorDisplay > 0 Then ErrorsDetected.Text = "ECode " & (amp.ErrorDisplay Mod 256).ToString
        versionDSP.Text = amp.DSPversion
        versionMicro.Text = amp.MicroCversion
        ' Temperatures arrive in Fahrenheit; the metric system shows Celsius.
        If MainPreferences.Measurement = RCData.Prefs.MeausurementSystem.Metric Then
            ' For example, 212 F gives ((212 - 32) * 5) / 9 = 100, shown as "100 C".
            TempLabel.Text = Math.Round(((amp.Temperature - 32) * 5) / 9) & " C"
        Else
            TempLabel.Text = amp.Temperature & " F"
        End If
        password.Text = amp.Password
        password.Visible = Engineering
        PasswordLabel.Visible = Engineering
    End Sub

    ''' <summary>
    ''' Red text marks a typed value that is not yet committed. Enter turns it black and lets the
    ''' box commit normally.
    ''' </summary>
    Private Sub NumericUpDown_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles ListenerGainUpDown.KeyPress
        Dim A As NumericUpDown = sender
        If e.KeyChar.Equals(ChrW(13)) Then
            A.ForeColor = Color.Black
            e.Handled = False
        Else
            A.ForeColor = Color.Red
        End If
    End Sub


    Private Sub NumericUpDown_LoseFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListenerGainUpDown.LostFocus
        Dim A As NumericUpDown = sender
        ' Only red, uncommitted text is handled. Text that is not a number or is outside
        ' Minimum..Maximum is replaced with the current Value.
        If A.ForeColor <> Color.Black Then
            Dim B As Double
            'restore to black to prevent focus change from triggering original KeyPress command.
            A.ForeColor = Color.Black
            If TryParseDouble(A.Text, B) Then
                If A.Minimum <= B And A.Maximum >= B Then
                    'update last so that the slider gets displayed on max/min current
                    FocusLost = True
                    A.Value = A.Text
                    FocusLost = False
                Else
                    A.Text = A.Value
                End If
            Else
                A.Text = A.Value
            End If
        End If
    End Sub

    Private _waitHandle As New AutoResetEvent(False)
    
    ''' <summary>
    ''' A timeout of zero or less returns at once. Otherwise the calling thread blocks until the
    ''' handle is signalled or theTimeOut milliseconds pass.
    ''' </summary>
    Protected Sub Wait(ByVal theTimeOut As Integer)
        If (theTimeOut > 0) Then
            _waitHandle.WaitOne(theTimeOut, False)
        End If
    End Sub

    Private Sub ErrorsDetected_Click(sender As System.Object, e As System.EventArgs) Handles ErrorsDetected.Click
        ' The PDF is looked for next to the executable and opened with the shell's default handler
        ' for the file.
        Dim pdfFilename As String = IO.Path.Combine(Application.StartupPath, "CalriLix Error Codes.pdf")

        If (IO.File.Exists(pdfFilename)) Then
            System.Diagnostics.Process.Start(pdfFilename)
        Else
            MsgBox("Unable to open file." + vbNewLine + "File does not exist: " + pdfFilename)
        End If
    End Sub

End Class

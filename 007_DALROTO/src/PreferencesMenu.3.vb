' Loads a preferences dialog from the shared MainPreferences object and writes it back. On Load
' the adapter list is filled and then CopyPrefsToGUI copies every stored value into the controls;
' Cancel repeats that copy to discard edits. OK only raises okPressed, so control edits reach
' MainPreferences only when CopyGUIToPrefs runs. Notification edits are different: adding,
' removing and ticking a notifiee write straight into MainPreferences.Notifications, so Cancel
' does not undo them. Option Strict Off lets Object items and Double results be assigned to String
' and Integer members without casts.
Option Strict Off
Option Explicit On
Partial Class PreferencesMenu
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' Adapters must be listed first, because CopyPrefsToGUI selects the stored adapter only when
	''' its index is below AdaptersDrop.Items.Count; with an empty list no adapter is selected.
	''' </summary>
	Private Sub LoadMenu(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Call LoadAdapters()
        Call CopyPrefsToGUI()
    End Sub
    ''' <summary>
    ''' Setting Checked on a box raises its CheckedChanged handler only when the value changes, so
    ''' the handlers that enable dependent controls run during this copy only for boxes whose state
    ''' actually changes.
    ''' </summary>
    Friend Sub CopyPrefsToGUI()
        IPstart.Text = MainPreferences.IPstart
        IPend.Text = MainPreferences.IPend
        ' A stored index past the end, e.g. Adapter 3 with two adapters listed, leaves the current
        ' selection unchanged.
        If MainPreferences.Adapter < AdaptersDrop.Items.Count Then AdaptersDrop.SelectedIndex = MainPreferences.Adapter
        ' The temperature radios double as the measurement system: C means METRIC and any other
        ' value checks F.
        If MainPreferences.Measurement = RCData.Prefs.MeausurementSystem.METRIC Then
            RadioTempC.Checked = True
        Else : RadioTempF.Checked = True
        End If

        CheckRHAONDHCP.Checked = MainPreferences.HandleIP
        ' The explicit disable covers a box that was already checked, where no CheckedChanged
        ' event fires and CheckRHAONDHCP_CheckedChanged would not run.
        If CheckRHAONDHCP.Checked Then
            IPstart.Enabled = False
            IPend.Enabled = False
        End If

        ' NumericUpDown.Value rejects numbers outside the control's Minimum and Maximum, so stored
        ' values must lie in the ranges set on these controls.
        Retries.Value = MainPreferences.SNMPretries
        Timeout.Value = MainPreferences.SNMPtimeout
        PollPeriod.Value = MainPreferences.PollPeriod
        PollingThreads.Value = MainPreferences.Threads
        MaxDeviceAge.Value = MainPreferences.MaxAge
        SerialRefresh.Value = MainPreferences.SerialPeriod
        CheckAllowTests.Checked = MainPreferences.AllowTesting
        '================================================================
        '   Serial port settings
        '================================================================
        CheckUseSerialPort.Checked = MainPreferences.SerialPortOn
        ' With the serial port off, fixed defaults are shown instead. CopyGUIToPrefs writes the
        ' serial fields whatever SerialPortOn is, so these defaults are stored on the next save.
        If MainPreferences.SerialPortOn Then
            ' A stored port that the machine does not list (e.g. a pty) is added, so that OK keeps it.
            If MainPreferences.SerialPortName <> "" AndAlso Not SerialPortName.Items.Contains(MainPreferences.SerialPortName) Then SerialPortName.Items.Add(MainPreferences.SerialPortName)
            SerialPortName.SelectedItem = MainPreferences.SerialPortName
            ' Baud and data bits are Integers matched against the combo text, e.g. 115200 selects
            ' the item "115200".
            SerialBaudRate.SelectedItem = MainPreferences.SerialPortBaud.ToString
            ' The parity value is used directly as the list index.
            SerialParity.SelectedIndex = MainPreferences.SerialPortParity
            SerialDataBits.SelectedItem = MainPreferences.SerialPortDataBits.ToString
            ' Stop bits are stored counting from 1 and listed from 0, e.g. 2 selects index 1;
            ' CopyGUIToPrefs adds the 1 back.
            SerialStopBits.SelectedIndex = MainPreferences.SerialPortStopBits - 1
        Else
            SerialPortName.SelectedItem = "COM1"
            SerialBaudRate.SelectedItem = "115200"
            SerialParity.SelectedIndex = 0
            SerialDataBits.SelectedItem = "8"
            SerialStopBits.SelectedIndex = 0
        End If
        '================================================================
        '   Socket settings
        '================================================================
        CheckUseSocket.Checked = MainPreferences.SocketOn '   Has a socket been enabled?
        ' With the socket off, the port control keeps its current value, which CopyGUIToPrefs
        ' still saves as SocketPort.
        If MainPreferences.SocketOn = True Then
            SocketPortNum.Value = MainPreferences.SocketPort
        End If

        ' The delay is listed in steps of 500, so 1500 selects index 3. The division yields a
        ' Double that is converted implicitly with banker's rounding, so 750 gives 1.5 and index
        ' 2, which saves back as 1000.
        PowerOnSeqDrop.SelectedIndex = MainPreferences.PowerOnDelay / 500.0

        ' True checks RadioFaultOnOff; CopyGUIToPrefs stores DefaultFaultOn as that radio's state.
        If MainPreferences.DefaultFaultOn Then
            RadioFaultOnOff.Checked = True
        Else : RadioFaultOffOn.Checked = True
        End If

        CheckFullScreen.Checked = MainPreferences.StartFullScreen
        CheckSignIn.Checked = MainPreferences.StartSignin
        CheckUseSysTray.Checked = MainPreferences.SysTrayEnabled
        CheckMinimizeToSysTray.Checked = MainPreferences.MinimizeToSysTray
        CheckGroupWarn.Checked = MainPreferences.GroupWarnDisabled
        Dim SizeOfLogs = MainPreferences.ErrorLogSize
        ' These strings must match the combo items exactly, and CopyGUIToPrefs maps the same
        ' strings back; a size with no case leaves the selection as it was.
        Select Case SizeOfLogs
            Case RCData.Prefs.LogSize.MB_01
                MaxLogSizeCombo.SelectedItem = "1MB"
            Case RCData.Prefs.LogSize.MB_10
                MaxLogSizeCombo.SelectedItem = "10MB"
            Case RCData.Prefs.LogSize.MB_100
                MaxLogSizeCombo.SelectedItem = "100MB"
            Case RCData.Prefs.LogSize.GB_01
                MaxLogSizeCombo.SelectedItem = "1GB"
            Case RCData.Prefs.LogSize.UNLIMITED
                MaxLogSizeCombo.SelectedItem = "Unlimited"
        End Select

        LogCheckADC.Checked = MainPreferences.WhatToLog.ADCOverload
        LogCheckAlarm.Checked = MainPreferences.WhatToLog.Alarm
        LogCheckCarrier.Checked = MainPreferences.WhatToLog.Carrier
        LogCheckClose.Checked = MainPreferences.WhatToLog.Closed
        LogCheckTempCool.Checked = MainPreferences.WhatToLog.Cool
        LogCheckSpkrBlown.Checked = MainPreferences.WhatToLog.DriverBlown
        LogCheckTempHot.Checked = MainPreferences.WhatToLog.Hot
        LogCheckLFProt.Checked = MainPreferences.WhatToLog.LFProtect
        LogCheckMFHFProt.Checked = MainPreferences.WhatToLog.MFHFProtect
        LogCheckOffline.Checked = MainPreferences.WhatToLog.Offline
        LogCheckOnline.Checked = MainPreferences.WhatToLog.Online
        LogCheckStart.Checked = MainPreferences.WhatToLog.Opened

        InstallationName.Text = MainPreferences.InstallationName
        SMTPHost.Text = MainPreferences.SMTPhost
        SMTPPort.Text = MainPreferences.SMTPport.ToString
        SMTPAuthCheck.Checked = MainPreferences.SMTPneedAuth
        AuthUser.Text = MainPreferences.AuthUser
        AuthPass.Text = MainPreferences.AuthPass
        ' The list index must match the index in MainPreferences.Notifications. Selecting,
        ' removing, editing and test mail all look up the entry by that index, so the list is
        ' emptied first when Cancel reloads it.
        Notifiees.Items.Clear()
        For Each nNotifiee As RCData.Prefs.NotifyMe In MainPreferences.Notifications
            Notifiees.Items.Add(nNotifiee.Name)
        Next

        CheckBeamWarnDisable.Checked = MainPreferences.BeamSteerWarnDisable
        'if Preferences are set to Metric, change Feet to Meters
        If MainPreferences.Measurement = RCData.Prefs.MeausurementSystem.METRIC Then
            EarHeightBox.Text = "Ear Height [m]"
        ElseIf MainPreferences.Measurement = RCData.Prefs.MeausurementSystem.FEET Then
            EarHeightBox.Text = "Ear Height [ft]"
        End If

        ' EarHeight is held in metres and shown in feet only for FEET, multiplied by m2ft and
        ' formatted to two decimals; CopyGUIToPrefs divides by m2ft again.
        Dim earHeight = MainPreferences.EarHeight
        If MainPreferences.Measurement.Equals(RCData.Prefs.MeausurementSystem.FEET) Then earHeight *= m2ft
        textBoxEarHeight.Text = String.Format("{0:F2}", earHeight)
        checkBoxDrawAxis.Checked = MainPreferences.DrawAxis
        checkBoxDrawGrid.Checked = MainPreferences.DrawGrid
        checkBoxDrawFocalPoints.Checked = MainPreferences.DrawFocalPoint
        checkBoxDrawLevelLines.Checked = MainPreferences.DrawLevelLines
        checkBoxOpeningAngle.Checked = MainPreferences.DrawOpeningAngle
        checkBoxSteeringAngle.Checked = MainPreferences.DrawSteeringAngle
        checkBoxShowThirds.Checked = MainPreferences.ShowThirds
        textBoxMappingLowerLimit.Text = MainPreferences.MappingLowerLimit.ToString
        textBoxMappingUpperLimit.Text = MainPreferences.MappingUpperLimit.ToString
        textBoxLevelViewLowerLimit.Text = MainPreferences.LevelViewLowerLimit.ToString
        textBoxLevelViewUpperLimit.Text = MainPreferences.LevelViewUpperLimit.ToString
        ' The Single values are matched by their text, e.g. 10 selects "10".
        comboBoxRange.SelectedItem = MainPreferences.LevelViewScaleFixedRangeRange.ToString
        comboBoxRoundUp.SelectedItem = MainPreferences.LevelViewScaleFixedRangeRoundUp.ToString
        radioButtonScaleAutomatically.Checked = MainPreferences.LevelViewScaleAutomatically
        radioButtonScaleFixedRange.Checked = MainPreferences.LevelViewScaleFixedRange
        ' Two stored flags drive three radios; manual scaling is the case where both flags are
        ' False.
        radioButtonScaleManually.Checked = Not MainPreferences.LevelViewScaleAutomatically And Not MainPreferences.LevelViewScaleFixedRange

        CheckEnableAutoEQ.Checked = MainPreferences.EnableAutoEQ
    End Sub
    ''' <summary>
    ''' Each control is read back into MainPreferences in order. If a parse throws part-way, the
    ''' fields assigned before it have already changed.
    ''' </summary>
    Friend Sub CopyGUIToPrefs()
        ' SelectedIndex is -1 when no adapter is selected, and that is what gets stored.
        MainPreferences.Adapter = AdaptersDrop.SelectedIndex
        MainPreferences.HandleIP = CheckRHAONDHCP.Checked
        MainPreferences.IPstart = IPstart.Text
        MainPreferences.IPend = IPend.Text
        MainPreferences.SNMPretries = Retries.Value
        MainPreferences.SNMPtimeout = Timeout.Value
        MainPreferences.PollPeriod = PollPeriod.Value
        MainPreferences.Threads = PollingThreads.Value
        MainPreferences.MaxAge = MaxDeviceAge.Value
        MainPreferences.SerialPeriod = SerialRefresh.Value
        '================================================================
        '   Serial settings
        '================================================================
        MainPreferences.SerialPortOn = CheckUseSerialPort.Checked

        ' SelectedItem is an Object; Option Strict Off converts it to the String field.
        MainPreferences.SerialPortName = SerialPortName.SelectedItem
        MainPreferences.SerialPortBaud = Integer.Parse(SerialBaudRate.SelectedItem)
        MainPreferences.SerialPortParity = SerialParity.SelectedIndex
        MainPreferences.SerialPortDataBits = Integer.Parse(SerialDataBits.SelectedItem)
        ' Converts the 0-based list index back to the 1-based stop-bit count, e.g. index 1 stores
        ' 2.
        MainPreferences.SerialPortStopBits = SerialStopBits.SelectedIndex + 1
        '================================================================
        '   Socket settings
        '================================================================
        MainPreferences.SocketOn = CheckUseSocket.Checked
        MainPreferences.SocketPort = SocketPortNum.Value

        MainPreferences.AllowTesting = CheckAllowTests.Checked

        MainPreferences.StartFullScreen = CheckFullScreen.Checked

        MainPreferences.GroupWarnDisabled = CheckGroupWarn.Checked

        MainPreferences.StartSignin = CheckSignIn.Checked

        MainPreferences.SysTrayEnabled = CheckUseSysTray.Checked
        ' A box that is checked but disabled is saved as False.
        MainPreferences.MinimizeToSysTray = CheckMinimizeToSysTray.Checked And CheckMinimizeToSysTray.Enabled
        ' ToString is called on the selected item, so a log size must be selected.
        Dim sLogSize As String = MaxLogSizeCombo.SelectedItem.ToString
        Select Case sLogSize
            Case "1MB"
                MainPreferences.ErrorLogSize = RCData.Prefs.LogSize.MB_01
            Case "10MB"
                MainPreferences.ErrorLogSize = RCData.Prefs.LogSize.MB_10
            Case "100MB"
                MainPreferences.ErrorLogSize = RCData.Prefs.LogSize.MB_100
            Case "1GB"
                MainPreferences.ErrorLogSize = RCData.Prefs.LogSize.GB_01
            Case "Unlimited"
                MainPreferences.ErrorLogSize = RCData.Prefs.LogSize.UNLIMITED
        End Select

        ' Any state other than C checked is stored as FEET.
        If RadioTempC.Checked Then MainPreferences.Measurement = RCData.Prefs.MeausurementSystem.METRIC Else MainPreferences.Measurement = RCData.Prefs.MeausurementSystem.FEET

        MainPreferences.DefaultFaultOn = RadioFaultOnOff.Checked

        ' Index back to milliseconds, e.g. index 3 gives 1500.
        MainPreferences.PowerOnDelay = PowerOnSeqDrop.SelectedIndex * 500

        MainPreferences.WhatToLog.ADCOverload = LogCheckADC.Checked
        MainPreferences.WhatToLog.Alarm = LogCheckAlarm.Checked
        MainPreferences.WhatToLog.Carrier = LogCheckCarrier.Checked
        MainPreferences.WhatToLog.Closed = LogCheckClose.Checked
        MainPreferences.WhatToLog.Cool = LogCheckTempCool.Checked
        MainPreferences.WhatToLog.DriverBlown = LogCheckSpkrBlown.Checked
        MainPreferences.WhatToLog.Hot = LogCheckTempHot.Checked
        MainPreferences.WhatToLog.LFProtect = LogCheckLFProt.Checked
        MainPreferences.WhatToLog.MFHFProtect = LogCheckMFHFProt.Checked
        MainPreferences.WhatToLog.Offline = LogCheckOffline.Checked
        MainPreferences.WhatToLog.Online = LogCheckOnline.Checked
        MainPreferences.WhatToLog.Opened = LogCheckStart.Checked

        MainPreferences.InstallationName = InstallationName.Text
        MainPreferences.SMTPhost = SMTPHost.Text
        ' The KeyPress filter on SMTPPort admits only digits and control keys.
        MainPreferences.SMTPport = Integer.Parse(SMTPPort.Text)
        MainPreferences.SMTPneedAuth = SMTPAuthCheck.Checked
        MainPreferences.AuthUser = AuthUser.Text
        MainPreferences.AuthPass = AuthPass.Text

        MainPreferences.BeamSteerWarnDisable = CheckBeamWarnDisable.Checked

        ' The text is read in the unit that Measurement now holds; for FEET it is divided by m2ft
        ' to get metres.
        MainPreferences.EarHeight = CSng(textBoxEarHeight.Text)
        If MainPreferences.Measurement.Equals(RCData.Prefs.MeausurementSystem.FEET) Then
            MainPreferences.EarHeight /= m2ft
        End If
        ' Rounding to two decimals matches the F2 format used for display.
        MainPreferences.EarHeight = Math.Round(MainPreferences.EarHeight, 2)
        MainPreferences.DrawAxis = checkBoxDrawAxis.Checked
        MainPreferences.DrawGrid = checkBoxDrawGrid.Checked
        MainPreferences.DrawFocalPoint = checkBoxDrawFocalPoints.Checked
        MainPreferences.DrawLevelLines = checkBoxDrawLevelLines.Checked
        MainPreferences.DrawOpeningAngle = checkBoxOpeningAngle.Checked
        MainPreferences.DrawSteeringAngle = checkBoxSteeringAngle.Checked
        MainPreferences.ShowThirds = checkBoxShowThirds.Checked
        MainPreferences.MappingLowerLimit = CSng(textBoxMappingLowerLimit.Text)
        MainPreferences.MappingUpperLimit = CSng(textBoxMappingUpperLimit.Text)
        MainPreferences.LevelViewLowerLimit = CSng(textBoxLevelViewLowerLimit.Text)
        MainPreferences.LevelViewUpperLimit = CSng(textBoxLevelViewUpperLimit.Text)
        MainPreferences.LevelViewScaleFixedRangeRange = CSng(comboBoxRange.SelectedItem)
        MainPreferences.LevelViewScaleFixedRangeRoundUp = CSng(comboBoxRoundUp.SelectedItem)
        MainPreferences.LevelViewScaleAutomatically = radioButtonScaleAutomatically.Checked
        MainPreferences.LevelViewScaleFixedRange = radioButtonScaleFixedRange.Checked
        MainPreferences.EnableAutoEQ = CheckEnableAutoEQ.Checked
    End Sub
	''' <summary>
	''' Only the controls are reloaded; notification changes already written to MainPreferences
	''' stay.
	''' </summary>
	Private Sub Cancel_Button_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancel_Button.Click
        Call CopyPrefsToGUI()
	End Sub
    ''' <summary>
    ''' Nothing here copies the controls into MainPreferences; the handler only raises okPressed.
    ''' </summary>
    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
        okPressed = True
	End Sub
	''' <summary>
	''' The user and password boxes are usable only while authentication is ticked; SendTestEmail
	''' sends credentials only in that case.
	''' </summary>
	Private Sub SMTPAuthCheck_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SMTPAuthCheck.CheckedChanged
		AuthUser.Enabled = SMTPAuthCheck.Checked
		AuthPass.Enabled = SMTPAuthCheck.Checked
	End Sub
	Private Sub SMTPPort_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles SMTPPort.KeyPress
		'Digits and control keys only
		If Not Char.IsDigit(eventArgs.KeyChar) And Not Char.IsControl(eventArgs.KeyChar) Then eventArgs.Handled = True
	End Sub
	''' <summary>
	''' The name becomes the local part of the sender address in SendTestEmail, where an @ or a
	''' space would make the address invalid.
	''' </summary>
	Private Sub InstallationName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles InstallationName.KeyPress
		'Exclude @ and spaces
		If eventArgs.KeyChar.Equals("@"c) Or Char.IsWhiteSpace(eventArgs.KeyChar) Then eventArgs.Handled = True
	End Sub
	''' <summary>
	''' Checks run in order: blank name, name already listed, then email format; only the first
	''' failure is reported. The duplicate test compares the untrimmed text exactly, so "Ops" and
	''' "ops" both pass.
	''' </summary>
	Private Sub AddNotifButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AddNotifButton.Click
		Dim emailExpression As Text.RegularExpressions.Regex = New System.Text.RegularExpressions.Regex("^([\w\-\.]+)@((\[([0-9]{1,3}\.){3}[0-9]{1,3}\])|(([\w\-]+\.)+)([a-zA-Z]{2,4}))$")
		
		If NewNotifName.Text.Trim.Equals("") Then
			MsgBox("Please supply a name for the email to be notified.")

        ElseIf Notifiees.Items.Contains(NewNotifName.Text) Then
            MsgBox("Name taken. Please choose another.")
		ElseIf Not emailExpression.IsMatch(NewNotifEmail.Text) Then
            MsgBox("Invalid email address. Please enter a properly formed email address." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Examples:" & Chr(13) & Chr(10) & "bob@example.com" & Chr(13) & Chr(10) & "bob.smith@example.co.uk" & Chr(13) & Chr(10) & "bob.smith@[1.2.3.4]" & Chr(13) & Chr(10) & "bob@a.b.c.info")
        Else
            ' The entry is added to MainPreferences and to the list in the same call, so both
            ' lists keep the same index order.
            MainPreferences.AddNotification(Me.NewNotifName.Text, Me.NewNotifEmail.Text)
            Notifiees.Items.Add(NewNotifName.Text)
            NewNotifName.Text = ""
            NewNotifEmail.Text = ""
		End If
		
	End Sub
    ''' <summary>
    ''' Setting Checked here fires NotifyCheck_CheckedChanged, but none of these boxes has focus, so
    ''' nothing is written back.
    ''' </summary>
    Private Sub Notifiees_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Notifiees.SelectedIndexChanged
        Dim thisnotifyme As RCData.Prefs.NotifyMe
        Dim NotifIndex As Integer = Notifiees.SelectedIndex
        ' SelectedIndex is -1 when the list has no selection, e.g. after a removal.
        If NotifIndex < 0 Then Exit Sub

        thisnotifyme = MainPreferences.Notifications(NotifIndex)
        With thisnotifyme
            NotifyCheckADC.Checked = .WhatToNotify.ADCOverload
            NotifyCheckAlarm.Checked = .WhatToNotify.Alarm
            NotifyCheckCarrier.Checked = .WhatToNotify.Carrier
            NotifyCheckClose.Checked = .WhatToNotify.Closed
            NotifyCheckTempCool.Checked = .WhatToNotify.Cool
            NotifyCheckSpkrBlown.Checked = .WhatToNotify.DriverBlown
            NotifyCheckTempHot.Checked = .WhatToNotify.Hot
            NotifyCheckLFProt.Checked = .WhatToNotify.LFProtect
            NotifyCheckMFHFProt.Checked = .WhatToNotify.MFHFProtect
            NotifyCheckOffline.Checked = .WhatToNotify.Offline
            NotifyCheckOnline.Checked = .WhatToNotify.Online
            NotifyCheckStart.Checked = .WhatToNotify.Opened
        End With
	End Sub
	''' <summary>
	''' Removing at the same index from the list and from MainPreferences.Notifications keeps the
	''' two aligned; with no selection nothing happens.
	''' </summary>
	Private Sub RemoveNotifButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles RemoveNotifButton.Click
        Dim NotifIndex As Integer = Notifiees.SelectedIndex
		If NotifIndex < 0 Then
        Else
            Notifiees.Items.RemoveAt(NotifIndex)
            MainPreferences.Notifications.RemoveAt(NotifIndex)
            'Now nothing should be selected, uncheck notify boxes
            NotifyCheckADC.Checked = False
            NotifyCheckAlarm.Checked = False
            NotifyCheckCarrier.Checked = False
            NotifyCheckClose.Checked = False
            NotifyCheckTempCool.Checked = False
            NotifyCheckSpkrBlown.Checked = False
            NotifyCheckTempHot.Checked = False
            NotifyCheckLFProt.Checked = False
            NotifyCheckMFHFProt.Checked = False
            NotifyCheckOffline.Checked = False
            NotifyCheckOnline.Checked = False
            NotifyCheckStart.Checked = False
        End If
    End Sub
	''' <summary>
	''' The Focused test separates a user's click from changes made in code, so loading a notifiee's
	''' flags does not write them back. On a user change, all twelve flags are copied from the boxes
	''' into the selected notification.
	''' </summary>
	Private Sub NotifyCheck_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles NotifyCheckADC.CheckedChanged, NotifyCheckAlarm.CheckedChanged, NotifyCheckCarrier.CheckedChanged, NotifyCheckClose.CheckedChanged, NotifyCheckTempCool.CheckedChanged, NotifyCheckSpkrBlown.CheckedChanged, NotifyCheckTempHot.CheckedChanged, NotifyCheckLFProt.CheckedChanged, NotifyCheckMFHFProt.CheckedChanged, NotifyCheckOffline.CheckedChanged, NotifyCheckOnline.CheckedChanged, NotifyCheckStart.CheckedChanged
        Dim CheckBeingT As CheckBox = CType(eventSender, CheckBox)
        If CheckBeingT.Focused Then
            Dim NotifIndex As Integer = Notifiees.SelectedIndex
            If NotifIndex < 0 Then
                Exit Sub
            End If
            MainPreferences.Notifications(NotifIndex).WhatToNotify.ADCOverload = NotifyCheckADC.Checked
            MainPreferences.Notifications(NotifIndex).WhatToNotify.Alarm = NotifyCheckAlarm.Checked
            MainPreferences.Notifications(NotifIndex).WhatToNotify.Carrier = NotifyCheckCarrier.Checked
            MainPreferences.Notifications(NotifIndex).WhatToNotify.Closed = NotifyCheckClose.Checked
            MainPreferences.Notifications(NotifIndex).WhatToNotify.Cool = NotifyCheckTempCool.Checked
            MainPreferences.Notifications(NotifIndex).WhatToNotify.DriverBlown = NotifyCheckSpkrBlown.Checked
            MainPreferences.Notifications(NotifIndex).WhatToNotify.Hot = NotifyCheckTempHot.Checked
            MainPreferences.Notifications(NotifIndex).WhatToNotify.LFProtect = NotifyCheckLFProt.Checked
            MainPreferences.Notifications(NotifIndex).WhatToNotify.MFHFProtect = NotifyCheckMFHFProt.Checked
            MainPreferences.Notifications(NotifIndex).WhatToNotify.Offline = NotifyCheckOffline.Checked
            MainPreferences.Notifications(NotifIndex).WhatToNotify.Online = NotifyCheckOnline.Checked
            MainPreferences.Notifications(NotifIndex).WhatToNotify.Opened = NotifyCheckStart.Checked
        End If
	End Sub
	''' <summary>
	''' Uses the SMTP text now in the controls rather than MainPreferences, so settings can be
	''' tested before OK. Any exception, including a bad address or port text, is caught, shown and
	''' logged with the recipient.
	''' </summary>
	Private Sub SendTestEmail_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SendTestEmail.Click
        If Notifiees.SelectedIndex < 0 Then Exit Sub
        Try
			' The sender is built from the installation name, so a name that makes a malformed
			' address fails here inside the Try.
			Dim sender As String = "DALROTO-" & InstallationName.Text & "-do-not-reply@notify.example"
			Dim sendObj As New System.Net.Mail.MailAddress(sender)
			
			Dim recipient As String = MainPreferences.Notifications(Notifiees.SelectedIndex).Email
			Dim recipObj As New System.Net.Mail.MailAddress(recipient)
			
			Dim Me_msg As New Net.Mail.MailMessage(sendObj, recipObj)
			Dim Me_smtp As System.Net.Mail.SmtpClient
			Me_msg.Body = "Testing, Testing... 1, 2, 3..."

            Dim sHost As String = SMTPHost.Text
            Dim nPort As Integer = CInt(SMTPPort.Text)
            Dim sUser As String = AuthUser.Text
            Dim sPass As String = AuthPass.Text

            Me_smtp = New System.Net.Mail.SmtpClient(sHost, nPort)
            ' Without authentication the client keeps its default credential settings.
            If SMTPAuthCheck.Checked Then
                Me_smtp.Credentials = New Net.NetworkCredential(sUser, sPass)
                Me_smtp.UseDefaultCredentials = False
            End If
			
			' send your message
			Me_smtp.Send(Me_msg)
			MsgBox("Send successful. Please check your Inbox!")
		Catch ex As Exception
			MsgBox("Error sending Notification Message. Please check your network and/or your SMTP settings." & vbCrLf & "Error Message: " & ex.Message, MsgBoxStyle.Exclamation)
            Log("Test Email to " & MainPreferences.Notifications(Notifiees.SelectedIndex).Email & " failed.")
		End Try
	End Sub
	''' <summary>
	''' Clearing first keeps repeated calls from duplicating names. The list order gives the indexes
	''' stored as Adapter and passed to GetAdapterIP.
	''' </summary>
	Public Sub LoadAdapters()
		AdaptersDrop.Items.Clear()
		AdaptersDrop.Items.AddRange(_CommController.GetDiscoAdapterNames)
	End Sub
	Private Sub CheckRHAONDHCP_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckRHAONDHCP.CheckedChanged
		' The range boxes are editable only while the checkbox is clear.
		IPstart.Enabled = Not CheckRHAONDHCP.Checked
		IPend.Enabled = Not CheckRHAONDHCP.Checked
	End Sub
	Private Sub AdaptersDrop_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AdaptersDrop.SelectedIndexChanged
		Dim thisOwner As SpeakerNetForm = CType(Owner, SpeakerNetForm)
        If Not Equals(thisOwner, Nothing) Then
        End If
	End Sub
	Private Sub DefaultIPButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DefaultIPButton.Click
		Dim strIPAddy As String = _CommController.GetAdapterIP(AdaptersDrop.SelectedIndex)
		
		Dim NICs() As Net.NetworkInformation.NetworkInterface
		NICs = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
		Dim SelectedNIC As Net.NetworkInformation.NetworkInterface = Nothing
		'Get addresses of this computer
		Dim myIPs() As System.Net.IPAddress = System.Net.Dns.GetHostAddresses(System.Net.Dns.GetHostName)
		
		' The system interface of the chosen adapter is the one of the same name. An adapter with
		' no such interface leaves SelectedNIC as Nothing.
		For Each NIC As Net.NetworkInformation.NetworkInterface In NICs
			If NIC.Name.Equals(AdaptersDrop.SelectedItem) Or NIC.Description.Equals(AdaptersDrop.SelectedItem) Then SelectedNIC = NIC
		Next
		
		If SelectedNIC IsNot Nothing AndAlso Not SelectedNIC.OperationalStatus = Net.NetworkInformation.OperationalStatus.Up And strIPAddy.Equals("0.0.0.0") Then
			MsgBox("The chosen network adapter is currently not connected to a network. Please enter values manually.")
		Else
			Dim IPSplit() As String = strIPAddy.Split(CChar("."))
			Dim OldStartIP() As String = IPstart.Text.Split(CChar("."))
			Dim OldEndIP() As String = IPend.Text.Split(CChar("."))
			
			' All three addresses must split into four parts; otherwise both boxes are left as
			' they were.
			If IPSplit.Length = 4 And OldStartIP.Length = 4 And OldEndIP.Length = 4 Then
				OldStartIP(0) = IPSplit(0)
				OldStartIP(1) = IPSplit(1)
				OldStartIP(2) = IPSplit(2)
				IPstart.Text = String.Join(".", OldStartIP)
				
				OldEndIP(0) = IPSplit(0)
				OldEndIP(1) = IPSplit(1)
				OldEndIP(2) = IPSplit(2)
				IPend.Text = String.Join(".", OldEndIP)
			Else
				'This will probably never trip. Famous last words.
			End If
		End If
	End Sub
	''' <summary>
	''' Only a non-empty log is cleared. Yes opens a save dialog whose OK copies the log,
	''' overwriting the target, and whose Cancel stops; No clears without saving; Cancel stops.
	''' </summary>
	Private Sub ClearLogButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ClearLogButton.Click
        ' The log being written is the one the logger opened at start (logfile).
        Dim logFile As IO.FileInfo = New IO.FileInfo(GlobalFunctions.logfile)
        If logFile.Length > 0 Then
            Dim userResponse As System.Windows.Forms.DialogResult = MsgBox("The log file is not empty. Would you like to save it first?", MsgBoxStyle.YesNoCancel)

            Select Case userResponse

                Case Windows.Forms.DialogResult.Yes
                    Dim saveLogDialog As New SaveFileDialog
                    With saveLogDialog
                        .DefaultExt = "log"
                        .Filter = "Log files (*.log)|*.log"
                        .FileName = "DALROTO.log"
                        .InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                        ' The variable is reused for the save dialog's result.
                        userResponse = .ShowDialog
                        Select Case userResponse
                            Case Windows.Forms.DialogResult.OK
                                System.IO.File.Copy(GlobalFunctions.logfile, .FileName, True)
                            Case Windows.Forms.DialogResult.Cancel
                                Exit Sub
                        End Select
                    End With
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
            ' The file is deleted and recreated empty at once, and the handle from Create is
            ' released, so the log path still names an existing file.
            System.IO.File.Delete(GlobalFunctions.logfile)
            System.IO.File.Create(GlobalFunctions.logfile).Dispose()

        End If


	End Sub
	
	Private Sub CheckUseSocket_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckUseSocket.CheckedChanged
		' The socket group is enabled only while the socket is in use; CopyPrefsToGUI sets this
		' box and so drives the group.
		SocketSettingsBox.Enabled = CheckUseSocket.Checked
	End Sub
	Private Sub CheckUseSerialPort_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckUseSerialPort.CheckedChanged
		' The serial group follows its checkbox the same way, including when CopyPrefsToGUI sets
		' it.
		SerialPortSettingsBox.Enabled = CheckUseSerialPort.Checked
	End Sub
#End Region 
End Class

' Shows the supervision status of an Iconyx speaker column, or of an array of columns, as one
' status panel per eight drivers (or per array member), with a dip selector, LED toggle and test
' controls for each. SyncToAmp and SyncToGroup fill the panels from the data objects: first they
' choose a model variant, then they set the dips, and then they call one of the SetSize routines
' to show, hide, label and place the panels. SetSize8, 16 and 24 place the panels by the control's
' current width. SetSize40 to SetSize96 add rows, measured from panel 1 and from where panels 1 to
' 4 already sit. User actions come back out as events: LED toggles carry the address set on the
' column's dip, and dip changes the user makes raise DipsChanged.
Partial Class SupervisePanelIC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Used for an array with no members: hides even the first row of panels.
    ''' </summary>
    Private Sub SetSize0()
        Me.SuspendLayout()
        ICStatusPanel1.Visible = False
        ICStatusPanel2.Visible = False
        ICStatusPanel3.Visible = False
        ICStatusPanel4.Visible = False
        Me.ResumeLayout()
    End Sub
    Private Sub SetSize8()
        Me.SuspendLayout()

        'SuperviseStatusPanel
        IC1StatusLabel.Text = "Device"
        ' Centres the single panel horizontally; for example, a width of 400 and a panel width of
        ' 90 give X = 200 - 45 = 155.
        ICStatusPanel1.Location = New Point(Me.Width / 2 - ICStatusPanel1.Width / 2, ICStatusPanel1.Location.Y)
        ICStatusPanel2.Visible = False
        ICStatusPanel3.Visible = False
        ICStatusPanel4.Visible = False
        Me.ResumeLayout()
    End Sub
    Private Sub SetSize16()
        Me.SuspendLayout()
        'SuperviseStatusPanel
        IC1StatusLabel.Text = "Bottom"
        ' Panel 1 ends one pixel left of the centre and panel 2 starts two pixels right of it,
        ' leaving a 3-pixel gap; with width 400 and panel width 90, panel 1 spans 109 to 199 and
        ' panel 2 starts at 202.
        ICStatusPanel1.Location = New Point(Me.Width / 2 - ICStatusPanel1.Width - 1, ICStatusPanel1.Location.Y)
        IC2StatusLabel.Text = "Top"
        ICStatusPanel2.Location = New Point(Me.Width / 2 + 2, ICStatusPanel2.Location.Y)
        ICStatusPanel3.Visible = False
        ICStatusPanel4.Visible = False
        Me.ResumeLayout()
    End Sub
    Private Sub SetSize24()
        Me.SuspendLayout()
        'SuperviseStatusPanel
        IC1StatusLabel.Text = "Bottom"
        ' Panel 2 is centred, and panels 1 and 3 sit 3 pixels either side of it; with width 400
        ' and width 90 for both panels, the X values are 62, 155 and 248.
        ICStatusPanel1.Location = New Point(Me.Width / 2 - ICStatusPanel2.Width / 2 - 3 - ICStatusPanel1.Width, ICStatusPanel1.Location.Y)
        IC2StatusLabel.Text = "Middle"
        ICStatusPanel2.Location = New Point(Me.Width / 2 - ICStatusPanel2.Width / 2, ICStatusPanel2.Location.Y)
        IC3StatusLabel.Text = "Top"
        ICStatusPanel3.Location = New Point(Me.Width / 2 + ICStatusPanel2.Width / 2 + 3, ICStatusPanel3.Location.Y)

        ICStatusPanel4.Visible = False
        Me.ResumeLayout()
    End Sub

    Private Sub SetSize40()
        Me.SuspendLayout()
        ICStatusPanel5.Visible = True
        ' Panel 5 starts a second row 5 pixels below panel 1 and is centred using panel 1's width;
        ' panels 1 to 4 stay where they already are.
        ICStatusPanel5.Location = New Point(Me.Width / 2 - ICStatusPanel1.Width / 2, ICStatusPanel1.Location.Y + ICStatusPanel1.Size.Height + 5)
        IC1StatusLabel.Text = "Bottom"
        IC2StatusLabel.Text = "Lower Middle"
        IC3StatusLabel.Text = "Middle"
        IC4StatusLabel.Text = "Upper Middle"
        IC5StatusLabel.Text = "Top"
        Me.ResumeLayout()
    End Sub
    Private Sub SetSize48()
        Me.SuspendLayout()
        'SuperviseStatusPanel
        ICStatusPanel5.Visible = True
        ' The two second-row panels use the same 3-pixel split around the centre as SetSize16, but
        ' 5 pixels below panel 1.
        ICStatusPanel5.Location = New Point(Me.Width / 2 - ICStatusPanel1.Width - 1, ICStatusPanel1.Location.Y + ICStatusPanel1.Size.Height + 5)
        ICStatusPanel6.Visible = True
        ICStatusPanel6.Location = New Point(Me.Width / 2 + 2, ICStatusPanel1.Location.Y + ICStatusPanel1.Size.Height + 5)
        IC1StatusLabel.Text = "Bottom"
        IC2StatusLabel.Text = "Upper Bottom"
        IC3StatusLabel.Text = "Lower Middle"
        IC4StatusLabel.Text = "Upper Middle"
        IC5StatusLabel.Text = "Lower Top"
        IC6StatusLabel.Text = "Top"
        Me.ResumeLayout()
    End Sub
    Private Sub SetSize80()
        Me.SuspendLayout()
        TestWarningPanel.Visible = False
        ICStatusPanel5.Visible = True
        ' Each lower panel copies the X of the panel above it, so panels 1 to 4 must already be
        ' placed before this runs. Panels 5 to 8 form the second row under columns 1 to 4.
        ICStatusPanel5.Location = New Point(ICStatusPanel1.Location.X, ICStatusPanel1.Location.Y + ICStatusPanel1.Size.Height + 5)
        ICStatusPanel6.Visible = True
        ICStatusPanel6.Location = New Point(ICStatusPanel2.Location.X, ICStatusPanel1.Location.Y + ICStatusPanel1.Size.Height + 5)
        ICStatusPanel7.Visible = True
        ICStatusPanel7.Location = New Point(ICStatusPanel3.Location.X, ICStatusPanel1.Location.Y + ICStatusPanel1.Size.Height + 5)
        ICStatusPanel8.Visible = True
        ICStatusPanel8.Location = New Point(ICStatusPanel4.Location.X, ICStatusPanel1.Location.Y + ICStatusPanel1.Size.Height + 5)
        ICStatusPanel9.Visible = True
        ' Panels 9 and 10 form a third row under columns 2 and 3; their Y is measured from panels
        ' 6 and 7 rather than from panel 1.
        ICStatusPanel9.Location = New Point(ICStatusPanel2.Location.X, ICStatusPanel6.Location.Y + ICStatusPanel6.Size.Height + 5)
        ICStatusPanel10.Visible = True
        ICStatusPanel10.Location = New Point(ICStatusPanel3.Location.X, ICStatusPanel7.Location.Y + ICStatusPanel7.Size.Height + 5)
        IC1StatusLabel.Text = "Bottom"
        IC2StatusLabel.Text = "Upper Bottom"
        IC3StatusLabel.Text = "Highest Bottom"
        IC4StatusLabel.Text = "Lowest Middle"
        IC5StatusLabel.Text = "Lower Middle"
        IC6StatusLabel.Text = "Upper Middle"
        IC7StatusLabel.Text = "Highest Middle"
        IC8StatusLabel.Text = "Lowest Top"
        IC9StatusLabel.Text = "Lower Top"
        IC10StatusLabel.Text = "Top"
        Me.ResumeLayout()
    End Sub

    Private Sub SetSize96()
        Me.SuspendLayout()
        TestWarningPanel.Visible = False
        ICStatusPanel5.Visible = True
        ICStatusPanel5.Location = New Point(ICStatusPanel1.Location.X, ICStatusPanel1.Location.Y + ICStatusPanel1.Size.Height + 5)
        ICStatusPanel6.Visible = True
        ICStatusPanel6.Location = New Point(ICStatusPanel2.Location.X, ICStatusPanel1.Location.Y + ICStatusPanel1.Size.Height + 5)
        ICStatusPanel7.Visible = True
        ICStatusPanel7.Location = New Point(ICStatusPanel3.Location.X, ICStatusPanel1.Location.Y + ICStatusPanel1.Size.Height + 5)
        ICStatusPanel8.Visible = True
        ICStatusPanel8.Location = New Point(ICStatusPanel4.Location.X, ICStatusPanel1.Location.Y + ICStatusPanel1.Size.Height + 5)
        ICStatusPanel9.Visible = True
        ' Unlike SetSize80, the third row is full: panels 9 to 12 sit under columns 1 to 4, 5
        ' pixels below panel 5.
        ICStatusPanel9.Location = New Point(ICStatusPanel1.Location.X, ICStatusPanel5.Location.Y + ICStatusPanel5.Size.Height + 5)
        ICStatusPanel10.Visible = True
        ICStatusPanel10.Location = New Point(ICStatusPanel2.Location.X, ICStatusPanel5.Location.Y + ICStatusPanel5.Size.Height + 5)
        ICStatusPanel11.Visible = True
        ICStatusPanel11.Location = New Point(ICStatusPanel3.Location.X, ICStatusPanel5.Location.Y + ICStatusPanel5.Size.Height + 5)
        ICStatusPanel12.Visible = True
        ICStatusPanel12.Location = New Point(ICStatusPanel4.Location.X, ICStatusPanel5.Location.Y + ICStatusPanel5.Size.Height + 5)
        IC1StatusLabel.Text = "Bottom"
        IC2StatusLabel.Text = "Lower Bottom"
        IC3StatusLabel.Text = "Upper Bottom"
        IC4StatusLabel.Text = "Highest Bottom"
        IC5StatusLabel.Text = "Lowest Middle"
        IC6StatusLabel.Text = "Lower Middle"
        IC7StatusLabel.Text = "Upper Middle"
        IC8StatusLabel.Text = "Highest Middle"
        IC9StatusLabel.Text = "Lowest Top"
        IC10StatusLabel.Text = "Lower Top"
        IC11StatusLabel.Text = "Upper Top"
        IC12StatusLabel.Text = "Top"
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Fills the control from one column. The model checks run in order, so a SpeakerModel
    ''' containing "ICL" wins over a "/" in AmpModel, and both win over "ICS". When no check
    ''' matches, no model setup runs.
    ''' </summary>
    Public Sub SyncToAmp(ByVal stick As RCData.IIconyx)
        If CType(stick, RCData.IAmp).SpeakerModel.Contains("ICL") Then
            SetForICLive(stick)
        ElseIf CType(stick, RCData.IAmp).AmpModel.Contains("/") Then
            SetForIC168(stick)
        ElseIf CType(stick, RCData.IAmp).SpeakerModel.Contains("ICS") Then
            SetForICSquared(stick)
            ' The ICS variant hides all test-tone controls, and the label follows the level
            ' control's visibility.
            TestToneHigh.Visible = False
            TestToneLow.Visible = False
            TestToneLevel.Visible = False
            TestSettingsLabel.Visible = TestToneLevel.Visible
        End If
        ' A column that belongs to an array is shown read-only, so the whole control is disabled.
        If CType(stick, RCData.IAdjustable).Parent IsNot Nothing AndAlso TypeOf CType(stick, RCData.IAdjustable).Parent Is RCData.CICArray Then
            Me.Enabled = False
        End If
        ' Dip 1 is shown only for columns with more than 8 drivers. Each dip is set only when
        ' DIPOrder has an entry for it.
        Dip1.Visible = (stick.Drivers > 8)
        If (stick.DIPOrder.Length > 0) Then
            ' Maximum becomes the last index, e.g. 4 entries allow 0 to 3, before Value is set,
            ' as for columns 5 to 12 below.
            Dip1.Maximum = stick.DIPOrder.Length - 1
            Dip1.Value = CInt(stick.DIPOrder(0))
        End If
        Dip2.Visible = True 'always show dip 2
        If (stick.DIPOrder.Length > 1) Then
            Dip2.Maximum = stick.DIPOrder.Length - 1
            Dip2.Value = CInt(stick.DIPOrder(1))
        End If
        Dip3.Visible = True 'always show dip 3
        If (stick.DIPOrder.Length > 2) Then
            Dip3.Maximum = stick.DIPOrder.Length - 1
            Dip3.Value = CInt(stick.DIPOrder(2))
        End If
        Dip4.Visible = True 'always show dip 4
        If (stick.DIPOrder.Length > 3) Then
            Dip4.Maximum = stick.DIPOrder.Length - 1
            Dip4.Value = CInt(stick.DIPOrder(3))
        End If
        ' Columns 5 to 12 of the larger sticks take their dips the same way.
        For n As Integer = 5 To Math.Min(12, stick.DIPOrder.Length)
            ' Find searches nested containers too, because the dips sit inside the status panels,
            ' and the first match is used.
            Dim Dip As NumericUpDown = CType(Me.Controls.Find("Dip" & n, True)(0), NumericUpDown)
            Dip.Visible = True
            Dip.Maximum = stick.DIPOrder.Length - 1
            Dip.Value = CInt(stick.DIPOrder(n - 1))
        Next
        ' Driver counts map to layouts of eight drivers per panel. A count of 32 keeps the
        ' four-panel layout already in place, and a count not listed changes no layout.
        Select Case stick.Drivers
            Case 8
                SetSize8()
            Case 16
                SetSize16()
            Case 24
                SetSize24()
            Case 32
                'no special size
            Case 40
                SetSize40()
            Case 48
                SetSize48()
            Case 80
                SetSize80()
            Case 96
                SetSize96()
        End Select

        ' Only the first six communication-error flags are shown, and only for as many entries as
        ' CommError holds.
        If stick.CommError.Length > 0 Then IC1ErrorLabel.Visible = stick.CommError(0)
        If stick.CommError.Length > 1 Then IC2ErrorLabel.Visible = stick.CommError(1)
        If stick.CommError.Length > 2 Then IC3ErrorLabel.Visible = stick.CommError(2)
        If stick.CommError.Length > 3 Then IC4ErrorLabel.Visible = stick.CommError(3)
        If stick.CommError.Length > 4 Then IC5ErrorLabel.Visible = stick.CommError(4)
        If stick.CommError.Length > 5 Then IC6ErrorLabel.Visible = stick.CommError(5)
        With CType(stick, RCData.IAmp)
            Select Case .CurAlarmStatus
                Case RCData.IAmp.AlarmStatus.Unknown
                    VoltageStatus.Text = "UNKNOWN"
                Case RCData.IAmp.AlarmStatus.High
                    VoltageStatus.Text = "HIGH"
                Case RCData.IAmp.AlarmStatus.Low
                    VoltageStatus.Text = "LOW"
            End Select
            Dim RelayStatusBoolean As Boolean = .FaultRelayOnStatus 'will be true when the fault relay is on, false when normally open/off
            Select Case RelayStatusBoolean
                Case False
                    RelayStatus.Text = "OFF"
                Case True
                    RelayStatus.Text = "ON"
            End Select
            Select Case .NIC
                Case 1
                    NICStatus.Text = "PRIMARY"
                Case 2
                    NICStatus.Text = "SECONDARY"
            End Select
            If .ErrorDisplay > 0 Then
                ' Only the low byte of the error code is shown; for example, 4660 gives 4660 Mod
                ' 256 = 52, so "ECode 52".
                ErrorsDetected.Text = "ECode " & (.ErrorDisplay Mod 256).ToString
            End If
            versionDSP.Text = .DSPversion
            ' The first character of the DSP version is dropped and the rest is compared as a
            ' number. A result of 8.40, for example, is at least 8.32, so the fault-relay label
            ' and status are hidden.
            If ParseDouble(.DSPversion.Remove(0, 1)) >= 8.32 Then
                FaultRelayLabel.Visible = False
                RelayStatus.Visible = False
            End If
            ' And evaluates all three operands. The micro version is fetched only when none is
            ' known yet, the first MAC address is set, and the device is alive.
            If .MicroCversion.Equals("") And .MACAddress(CByte(0)) <> "" And .Alive Then
                stick.FetchMicroVersionAssemblyRev()
            End If
            ' Columns with more than 8 drivers list one micro version per 8-driver board. For
            ' example, 24 drivers give rows 0 to 2 joined by line breaks, and each empty entry
            ' shows as Unknown.
            If stick.Drivers > 8 Then
                versionMicro.Text = ""
                Dim i As Integer
                For i = 0 To (stick.Drivers / 8 - 1)
                    If i <> 0 Then
                        versionMicro.Text &= vbCrLf
                    End If
                    If CType(stick, RCData.CIconyx).MicroCVersion(i) <> "" Then
                        versionMicro.Text &= i.ToString & ": " & CType(stick, RCData.CIconyx).MicroCVersion(i) 'updates text
                    Else
                        versionMicro.Text &= i.ToString & ": Unknown" 'updates text
                    End If
                Next
            Else
                versionMicro.Text = .MicroCversion 'updates text
            End If
            ' A Nothing version compares equal to "" here, so the inner test is skipped. The
            ' Substring call needs at least five characters and reads the four after the first
            ' one. For example, a value of 6.30 passes the 6.22 threshold when board 0 is new.
            If ((.MicroCversion IsNot Nothing) And (.MicroCversion <> "")) Then
                If (ParseDouble(.MicroCversion.Substring(1, 4)) > 6.22 And stick.IsNewBoard(0)) Then
                    AESLockLabel.Visible = True
                    AESLockStatus.Visible = True
                End If
            End If
            password.Text = .Password
            ' In engineering mode, the password and test-level controls are shown for every model
            ' except ICS, whose test controls stay hidden.
            If Engineering And Not CType(stick, RCData.IAmp).SpeakerModel.Contains("ICS") Then
                password.Visible = True
                PasswordLabel.Visible = True
                TestSettingsLabel.Visible = True
                TestToneLevel.Visible = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills the control from an array group; other group types leave it unchanged. ICType picks
    ''' the model variant, and ObjectCount picks the layout, with one panel per member.
    ''' </summary>
    Public Sub SyncToGroup(ByVal group As RCData.IGroup)
        If TypeOf group Is RCData.CICArray Then
            With CType(group, RCData.CICArray)
                Select Case .ICType
                    Case "Iconyx16/8R", "IC16/8R"
                        SetForIC168(group)
                    Case "ICLiveR", "ICL-FR"
                        SetForICLive(group)
                    Case "ICSquaredR"
                        SetForICSquared(group)
                        TestToneHigh.Visible = False
                        TestToneLow.Visible = False
                        TestToneLevel.Visible = False
                        TestSettingsLabel.Visible = TestToneLevel.Visible
                End Select
                ' Seven to nine members reuse the ten-panel layout and eleven members reuse the
                ' twelve-panel layout, with the extra trailing panels hidden; seven, for example,
                ' leaves panels 1 to 7 visible.
                Select Case group.ObjectCount
                    Case 0
                        SetSize0()
                    Case 1
                        SetSize8()
                    Case 2
                        SetSize16()
                    Case 3
                        SetSize24()
                    Case 4
                        'no special size
                    Case 5
                        SetSize40()
                    Case 6
                        SetSize48()
                    Case 7
                        SetSize80()
                        ICStatusPanel8.Visible = False
                        ICStatusPanel9.Visible = False
                        ICStatusPanel10.Visible = False
                    Case 8
                        SetSize80()
                        ICStatusPanel9.Visible = False
                        ICStatusPanel10.Visible = False
                    Case 9
                        SetSize80()
                        ICStatusPanel10.Visible = False
                    Case 10
                        SetSize80()
                    Case 11
                        SetSize96()
                        ICStatusPanel12.Visible = False
                    Case 12
                        SetSize96()
                End Select
                ' The data and firmware sections describe a single column, so they are hidden for
                ' a group.
                SuperviseDataPanel.Visible = False
                FirmwareBox.Visible = False
                Dim AmpNum As Integer
                For i As Integer = 0 To (group.ObjectCount - 1)
                    ' Items are mapped from the last panel down; for example, with three members,
                    ' item 0 goes to panel 3 and item 2 goes to panel 1.
                    AmpNum = group.ObjectCount - i 'Objects are listed in reverse order
                    If CType(group.Item(i), RCData.IAmp).LEDOn Then
                        ' Looks up the panel among the control's direct children by name, then the
                        ' button inside that panel, and sets its image from the member's LED
                        ' state.
                        Me.Controls("ICStatusPanel" & AmpNum).Controls("ToggleLEDButtonIC" & AmpNum).BackgroundImage = My.Resources.wink_on_IC
                    Else
                        Me.Controls("ICStatusPanel" & AmpNum).Controls("ToggleLEDButtonIC" & AmpNum).BackgroundImage = My.Resources.wink_off_IC
                    End If
                Next
            End With
        End If
    End Sub

    Private Sub ToggleLEDButtonIC1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToggleLEDButtonIC1.Click
        ' The LED address is the value on this column's dip, sent as a byte.
        Dim theAmp As Byte = CType(Dip1.Value, Byte)
        ' The button's image holds the LED state. If it shows off, the click turns the LED on and
        ' raises the event with True; otherwise it turns it off and raises the event with False.
        If BitMapEquals(ToggleLEDButtonIC1.BackgroundImage, My.Resources.wink_off_IC) Then
            ToggleLEDButtonIC1.BackgroundImage = My.Resources.wink_on_IC
            RaiseEvent ToggleICLEDButtonClick(theAmp, True)
        Else
            ToggleLEDButtonIC1.BackgroundImage = My.Resources.wink_off_IC
            RaiseEvent ToggleICLEDButtonClick(theAmp, False)
        End If
    End Sub
    Private Sub ToggleLEDButtonIC2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToggleLEDButtonIC2.Click
        Dim theAmp As Byte = CType(Dip2.Value, Byte)
        If BitMapEquals(ToggleLEDButtonIC2.BackgroundImage, My.Resources.wink_off_IC) Then
            ToggleLEDButtonIC2.BackgroundImage = My.Resources.wink_on_IC
            RaiseEvent ToggleICLEDButtonClick(theAmp, True)
        Else
            ToggleLEDButtonIC2.BackgroundImage = My.Resources.wink_off_IC
            RaiseEvent ToggleICLEDButtonClick(theAmp, False)
        End If
    End Sub
    Private Sub ToggleLEDButtonIC3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToggleLEDButtonIC3.Click
        Dim theAmp As Byte = CType(Dip3.Value, Byte)
        If BitMapEquals(ToggleLEDButtonIC3.BackgroundImage, My.Resources.wink_off_IC) Then
            ToggleLEDButtonIC3.BackgroundImage = My.Resources.wink_on_IC
            RaiseEvent ToggleICLEDButtonClick(theAmp, True)
        Else
            ToggleLEDButtonIC3.BackgroundImage = My.Resources.wink_off_IC
            RaiseEvent ToggleICLEDButtonClick(theAmp, False)
        End If
    End Sub
    Private Sub ToggleLEDButtonIC4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToggleLEDButtonIC4.Click
        Dim theAmp As Byte = CType(Dip4.Value, Byte)
        If BitMapEquals(ToggleLEDButtonIC4.BackgroundImage, My.Resources.wink_off_IC) Then
            ToggleLEDButtonIC4.BackgroundImage = My.Resources.wink_on_IC
            RaiseEvent ToggleICLEDButtonClick(theAmp, True)
        Else
            ToggleLEDButtonIC4.BackgroundImage = My.Resources.wink_off_IC
            RaiseEvent ToggleICLEDButtonClick(theAmp, False)
        End If
    End Sub
    ''' <summary>
    ''' Columns 5 to 12 work as columns 1 to 4: the address sent is the value of the column's dip.
    ''' </summary>
    Private Sub ToggleLEDButtonIC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToggleLEDButtonIC5.Click, ToggleLEDButtonIC6.Click, ToggleLEDButtonIC7.Click, ToggleLEDButtonIC8.Click, ToggleLEDButtonIC9.Click, ToggleLEDButtonIC10.Click, ToggleLEDButtonIC11.Click, ToggleLEDButtonIC12.Click
        Dim LEDButton As Button = CType(sender, Button)
        ' Maps the button name to its dip by name, for example ToggleLEDButtonIC7 to Dip7, and
        ' searches nested containers for it.
        Dim theAmp As Byte = CType(CType(Me.Controls.Find(LEDButton.Name.Replace("ToggleLEDButtonIC", "Dip"), True)(0), NumericUpDown).Value, Byte)
        ' True when the image currently shows off, so the new state is on, and that is the value
        ' sent with the event.
        Dim LEDOn As Boolean = BitMapEquals(LEDButton.BackgroundImage, My.Resources.wink_off_IC)
        LEDButton.BackgroundImage = If(LEDOn, My.Resources.wink_on_IC, My.Resources.wink_off_IC)
        RaiseEvent ToggleICLEDButtonClick(theAmp, LEDOn)
    End Sub
    ''' <summary>
    ''' Routes the shared click to the event for the column whose button was pressed, matched by
    ''' control name.
    ''' </summary>
    Private Sub TestICButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestIC7Button.Click, TestIC8Button.Click, TestIC9Button.Click, TestIC10Button.Click, TestIC11Button.Click, TestIC12Button.Click
        Select Case CType(sender, Button).Name
            Case "TestIC7Button" : RaiseEvent TestIC7Clicked()
            Case "TestIC8Button" : RaiseEvent TestIC8Clicked()
            Case "TestIC9Button" : RaiseEvent TestIC9Clicked()
            Case "TestIC10Button" : RaiseEvent TestIC10Clicked()
            Case "TestIC11Button" : RaiseEvent TestIC11Clicked()
            Case "TestIC12Button" : RaiseEvent TestIC12Clicked()
        End Select
    End Sub
    ''' <summary>
    ''' Red text marks a typed value that is not yet confirmed. Enter confirms it and turns the text
    ''' black again, and e.Handled is left False so the control still receives the key.
    ''' </summary>
    Private Sub NumericUpDown_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TestToneLevel.KeyPress, TestToneFrequency.KeyPress
        With CType(sender, NumericUpDown)
            If e.KeyChar.Equals(CChar(ChrW(13))) Then 'enter key
                .ForeColor = Color.Black
                e.Handled = False
            Else
                .ForeColor = Color.Red
            End If
        End With
    End Sub
    ''' <summary>
    ''' Runs only when unconfirmed (red) text is left behind. Text that parses within Minimum to
    ''' Maximum becomes the Value. Otherwise the shown text goes back to the current Value; if
    ''' Maximum were 100, for example, typing 150 would restore the old number.
    ''' </summary>
    Private Sub NumericUpDown_LoseFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestToneLevel.LostFocus, TestToneFrequency.LostFocus
        Dim number As Double
        If CType(sender, NumericUpDown).ForeColor <> Color.Black Then
            CType(sender, NumericUpDown).ForeColor = Color.Black
            If TryParseDouble(CType(sender, NumericUpDown).Text, number) Then
                If CType(CType(sender, NumericUpDown).Minimum, Double) <= number And CType(CType(sender, NumericUpDown).Maximum, Double) >= number Then
                    CType(sender, NumericUpDown).Value = CType(CType(sender, NumericUpDown).Text, Decimal)
                Else
                    CType(sender, NumericUpDown).Text = CStr(CType(sender, NumericUpDown).Value)
                End If
            Else
                CType(sender, NumericUpDown).Text = CStr(CType(sender, NumericUpDown).Value)
            End If
        End If
    End Sub
    Private Sub TestToneFrequency_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestToneFrequency.ValueChanged
        ' The step is one tenth of the value's decade: for example, 1000 gives Log10 = 3 and a
        ' step of 10^2 = 100, while 250 gives floor(2.39) = 2 and a step of 10.
        TestToneFrequency.Increment = 10 ^ (Math.Floor(Math.Log10(TestToneFrequency.Value)) - 1)
    End Sub

    ''' <summary>
    ''' Values set in code, as SyncToAmp does, also raise ValueChanged. The focus check makes sure
    ''' DipsChanged is raised only for a change the user makes, while the colours are refreshed
    ''' either way.
    ''' </summary>
    Private Sub Dip1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dip1.ValueChanged
        ManageDipColors()
        If Dip1.Focused Then RaiseEvent DipsChanged()
    End Sub

    Private Sub Dip2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dip2.ValueChanged
        ManageDipColors()
        If Dip2.Focused Then RaiseEvent DipsChanged()
    End Sub

    Private Sub Dip3_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dip3.ValueChanged
        ManageDipColors()
        If Dip3.Focused Then RaiseEvent DipsChanged()
    End Sub

    Private Sub Dip4_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dip4.ValueChanged
        ManageDipColors()
        If Dip4.Focused Then RaiseEvent DipsChanged()
    End Sub

    ''' <summary>
    ''' Shared handler for dips 5 to 12. It works as the handlers for dips 1 to 4 do, with the focus
    ''' test applied to the dip that raised the event.
    ''' </summary>
    Private Sub Dip_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Dip5.ValueChanged, Dip6.ValueChanged, Dip7.ValueChanged, Dip8.ValueChanged, Dip9.ValueChanged, Dip10.ValueChanged, Dip11.ValueChanged, Dip12.ValueChanged
        ManageDipColors()
        If CType(sender, NumericUpDown).Focused Then RaiseEvent DipsChanged()
    End Sub

End Class

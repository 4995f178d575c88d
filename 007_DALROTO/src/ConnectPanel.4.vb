' Mirrors an amp's or a group's input routing into the connect panel's radio buttons, and sets
' which controls are enabled for each user mode. SyncIO picks one of three decoders from the board
' type and the firmware number it reads out of DSPversion, because the same OutSelect code names
' different inputs on different firmware. It then checks the output radio for each of the two CN
' outputs. On old boards the decoder may also rewrite the amp's selection and call WriteRouter, so
' that the stored code matches the AES/EBU mode. SyncToGroup hides the amp-only controls, re-shows
' the ones an array group uses and then fills in the group's selections. Text typed into the
' bundle boxes is marked by colour until focus leaves, when it is either committed or reverted.
Imports System.Windows.Forms
Imports DALROTO.CNIOConnectionCanvas
Imports RCData
Partial Public Class ConnectPanel
    Inherits System.Windows.Forms.UserControl

#Region "Class Variables and enums"

    ''' <summary>
    ''' Codes of amp.CNOutputSelect.OutSelect as SyncIO reads them; SyncIO swaps 1 and 2 for IIconyx
    ''' amps on firmware 2.0 or later.
    ''' </summary>
    Public Enum CNOutputNum As Integer
        None = 0
        Analog1 = 1
        Analog2 = 2
        MainInput = 3
        PriorityInput = 4
        FeedbackAll = 5
        Feedback1 = 6
        Feedback2 = 7
        Feedback3 = 8
    End Enum

    ''' <summary>
    ''' The names match the suffixes of the RadioMain and RadioPriority buttons, so
    ''' MainInputChangedInternal can build a control name from a code. The Noblesse decoder and the
    ''' group decoder use the same numbering.
    ''' </summary>
    Public Enum InputNum As Integer
        None = 0
        Calrilix1 = 1
        Calrilix2 = 2
        Analog1 = 3
        AES1 = 4
        Analog2 = 5
        AES2 = 6
    End Enum

#End Region
#Region "Private Sync Functions"
    ''' <summary>
    ''' Brings the whole panel in line with one amp: the pad button, then the main and priority
    ''' inputs through the decoder that suits the board and firmware, then both CN output
    ''' selections.
    ''' </summary>
    Private Sub SyncIO(ByVal amp As IAmp)
        Try
            Dim OldState As Boolean = True

            ' Layout stays suspended for all the radio and panel changes and is resumed on both
            ' the normal path and the exception path.
            Me.SuspendLayout()

            Select Case amp.InputPadOn
                Case True
                    Me.PadButton.BackgroundImage = My.Resources.volts_watts_on
                    Me.PadButton.ForeColor = Color.Lime
                Case False
                    Me.PadButton.BackgroundImage = My.Resources.volts_watts_off1
                    Me.PadButton.ForeColor = Color.White
            End Select

            ' An amp that isn't an IIconyx always counts as old; an IIconyx counts as old when
            ' IsNewBoard(0) returns False.
            Dim OldCard As Boolean = True
            If TypeOf amp Is IIconyx Then
                OldCard = Not DirectCast(amp, IIconyx).IsNewBoard(0)
            End If

            If OldCard Then
                CheckRadioButtonsForOldIC(amp)

                ' A CN output panel stays enabled only if it already was and AESEBU(False) returns
                ' False, so this can turn a panel off but never on.
                PanelCNOut1.Enabled = PanelCNOut1.Enabled And Not amp.AESEBU(False)
                PanelCNOut2.Enabled = PanelCNOut2.Enabled And Not amp.AESEBU(False)
            Else
                'Checking some old hardware
                If (ParseDouble(amp.DSPversion.Substring(1, 4)) < 8.0) Then 'Vcristal version older than 108.Noblesse
                    ' Characters two to five of DSPversion are parsed as the firmware number. For
                    ' example, if they read 7.95 this branch runs, 8.10 takes the next branch, and
                    ' 8.32 or higher takes the last.
                    CheckRadioButtonsForNoblesse(amp)
                ElseIf (ParseDouble(amp.DSPversion.Substring(1, 4)) < 8.32) Then ' VS108 {>7.1} but <Vs113.438{8.32} Make AES a bundle of inputs
                    CheckRadioButtonsForVcristalV8_027(amp)
                Else
                    'Actual Vs113 {7.8+} behaviour
                    'Nothing defined past inputs 3-4
                    MainInputChangedInternal((amp.MainInputSelect.OutSelect(1)))
                    ' Both selections are shown through InputNum. The radios are disabled just
                    ' below, so on this firmware they only indicate.
                    PriorityInputChangedInternal((amp.MainInputSelect.OutSelect(2)))

                    'Disable all connect panel controls as they are no longer vaild
                    RadioMainAnalog1.Enabled = False
                    RadioMainAnalog2.Enabled = False
                    RadioMainCalrilix1.Enabled = False
                    RadioMainCalrilix2.Enabled = False
                    RadioMainAES1.Enabled = False
                    RadioMainAES2.Enabled = False
                    ' The pad button is also disabled on this firmware, even though its image was
                    ' already set from InputPadOn above.
                    PadButton.Enabled = False
                    RadioPriorityNone.Enabled = False
                    RadioPriorityAnalog1.Enabled = False
                    RadioPriorityAnalog2.Enabled = False
                    RadioPriorityCalrilix1.Enabled = False
                    RadioPriorityCalrilix2.Enabled = False
                    RadioPriorityAES1.Enabled = False
                    RadioPriorityAES2.Enabled = False

                End If

            End If

            ' Outputs 1 and 2 are handled the same way; only the code and the panel name differ.
            For CNOut As Integer = 1 To 2 Step 1
                Dim OPName As String = ""

                Select Case amp.CNOutputSelect.OutSelect(CNOut)
                    Case 0
                        OPName = "None"
                    Case 1
                        OPName = "Analog1"
                        ' On IIconyx firmware 2.0 or later, codes 1 and 2 name the opposite analog
                        ' input, so code 1 checks the Analog2 radio.
                        If TypeOf amp Is IIconyx And (ParseDouble(amp.DSPversion.Substring(1, 4)) >= 2.0) Then OPName = "Analog2"
                    Case 2
                        OPName = "Analog2"
                        If TypeOf amp Is IIconyx And (ParseDouble(amp.DSPversion.Substring(1, 4)) >= 2.0) Then OPName = "Analog1"
                    Case 3
                        OPName = "Main"
                    Case 4
                        OPName = "Priority"
                    Case 5
                        OPName = "FBMix"
                    Case 6
                        OPName = "FB1"
                    Case 7
                        OPName = "FB2"
                    Case 8
                        OPName = "FB3"
                    Case Else
                        OPName = "None"
                End Select

                ' The radio name is built from the output number and OPName; for example, output 2
                ' with code 7 gives RadioCNOut2FB2 inside PanelCNOut2. If that radio is not found,
                ' setting Checked throws and the Catch ends the whole sync after resuming layout.
                Dim ThisObj As Panel = DirectCast(Me.Controls("PanelCNOut" & CNOut), Panel)
                If Not Equals(ThisObj, Nothing) Then
                    Dim RadObj As RadioButton = DirectCast(ThisObj.Controls("RadioCNOut" & CNOut & OPName), RadioButton)
                    RadObj.Checked = True
                End If

            Next

            Me.ResumeLayout()
        Catch ex As Exception
            Me.ResumeLayout()
            Dim Emesg As String = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Decodes old-board selections, where the AESEBU(True) mode decides how a code is read. A code
    ''' that belongs to the other mode is rewritten on the amp, and each rewrite is followed by
    ''' WriteRouter so the amp and the panel agree.
    ''' </summary>
    Private Sub CheckRadioButtonsForOldIC(ByVal amp As IAmp)
        'sets value of selection for main combo boxes
        If amp.MainInputSelect.OutSelect(1) > 0 Then
            RadioMainNone.Checked = False
            ' In AES/EBU mode, 4 and 6 are the AES codes. For an IIconyx, 4 shows as AES2 and 6 as
            ' AES1, the reverse of other amps.
            If amp.AESEBU(True) Then
                If amp.MainInputSelect.OutSelect(1) = 4 Then
                    If TypeOf amp Is RCData.IIconyx Then
                        RadioMainAES2.Checked = True
                    Else
                        RadioMainAES1.Checked = True
                    End If

                ElseIf amp.MainInputSelect.OutSelect(1) = 6 Then
                    If TypeOf amp Is RCData.IIconyx Then
                        RadioMainAES1.Checked = True
                    Else
                        RadioMainAES2.Checked = True
                    End If

                ElseIf amp.MainInputSelect.OutSelect(1) = 3 Or amp.MainInputSelect.OutSelect(1) = 1 Then
                    ' Codes 3 and 1 move to AES code 4; for example, an IIconyx with code 3 is
                    ' written back as 4 and shows AES2.
                    amp.MainInputSelect.OutSelect(1) = 4
                    amp.MainInputSelect.WriteRouter()
                    If TypeOf amp Is RCData.IIconyx Then
                        RadioMainAES2.Checked = True
                    Else
                        RadioMainAES1.Checked = True
                    End If

                ElseIf amp.MainInputSelect.OutSelect(1) = 5 Or amp.MainInputSelect.OutSelect(1) = 2 Then
                    amp.MainInputSelect.OutSelect(1) = 6
                    amp.MainInputSelect.WriteRouter()
                    If TypeOf amp Is RCData.IIconyx Then
                        RadioMainAES1.Checked = True
                    Else
                        RadioMainAES2.Checked = True
                    End If
                ElseIf Not amp.MainInputSelect.OutSelect(1) = 0 Then
                    ' Codes above 6 land here and only raise a warning; the amp is left as it was
                    ' and no main radio is checked.
                    MsgBox("Your speaker is set for AES/EBU input, but has a non-AES/EBU Main Input selected.")

                End If

            Else
                ' Outside AES/EBU mode the AES codes fall back to their analog partners, 4 to 3
                ' and 6 to 5, and the new code is written to the amp.
                If amp.MainInputSelect.OutSelect(1) = 4 Then
                    amp.MainInputSelect.OutSelect(1) = 3
                    amp.MainInputSelect.WriteRouter()
                    RadioMainAnalog1.Checked = True
                ElseIf amp.MainInputSelect.OutSelect(1) = 6 Then
                    amp.MainInputSelect.OutSelect(1) = 5
                    amp.MainInputSelect.WriteRouter()
                    RadioMainAnalog2.Checked = True

                Else
                    ' A code above 6 checks no radio here, and RadioMainNone has already been
                    ' cleared.
                    If amp.MainInputSelect.OutSelect(1) = 1 Then RadioMainCalrilix1.Checked = True
                    If amp.MainInputSelect.OutSelect(1) = 2 Then RadioMainCalrilix2.Checked = True
                    If amp.MainInputSelect.OutSelect(1) = 3 Then RadioMainAnalog1.Checked = True
                    If amp.MainInputSelect.OutSelect(1) = 5 Then RadioMainAnalog2.Checked = True
                End If
            End If

        Else
            RadioMainNone.Checked = True
        End If

        If amp.MainInputSelect.OutSelect(2) > 0 Then
            ' Unless Engineering is set, a priority input is cleared to 0 and written back when
            ' the model name lacks "IC" and the DSPversion, minus its first character, parses
            ' below 1.4.
            If (Not GlobalFunctions.Engineering) And (Not (amp.AmpModel.Contains("IC"))) And ParseDouble(amp.DSPversion.Remove(0, 1)) < 1.4 Then
                amp.MainInputSelect.OutSelect(2) = 0
                amp.MainInputSelect.WriteRouter()
                RadioPriorityNone.Checked = True
            Else
                RadioPriorityNone.Checked = False

                ' The priority decoding follows the main decoding above code for code, including
                ' the IIconyx AES swap and the write-backs.
                If amp.AESEBU(True) Then
                    If amp.MainInputSelect.OutSelect(2) = 4 Then
                        If TypeOf amp Is RCData.IIconyx Then
                            RadioPriorityAES2.Checked = True
                        Else
                            RadioPriorityAES1.Checked = True
                        End If

                    ElseIf amp.MainInputSelect.OutSelect(2) = 6 Then
                        If TypeOf amp Is RCData.IIconyx Then
                            RadioPriorityAES1.Checked = True
                        Else
                            RadioPriorityAES2.Checked = True
                        End If

                    ElseIf amp.MainInputSelect.OutSelect(2) = 3 Or amp.MainInputSelect.OutSelect(2) = 1 Then
                        amp.MainInputSelect.OutSelect(2) = 4
                        amp.MainInputSelect.WriteRouter()
                        If TypeOf amp Is RCData.IIconyx Then
                            RadioPriorityAES2.Checked = True
                        Else
                            RadioPriorityAES1.Checked = True
                        End If

                    ElseIf amp.MainInputSelect.OutSelect(2) = 5 Or amp.MainInputSelect.OutSelect(2) = 2 Then
                        amp.MainInputSelect.OutSelect(2) = 6
                        amp.MainInputSelect.WriteRouter()
                        If TypeOf amp Is RCData.IIconyx Then
                            RadioPriorityAES1.Checked = True
                        Else
                            RadioPriorityAES2.Checked = True
                        End If
                    ElseIf Not amp.MainInputSelect.OutSelect(2) = 0 Then
                        MsgBox("Your speaker is set for AES/EBU input, but has a non-AES/EBU Priority Input selected.")

                    End If

                Else
                    If amp.MainInputSelect.OutSelect(2) = 4 Then
                        amp.MainInputSelect.OutSelect(2) = 3
                        amp.MainInputSelect.WriteRouter()
                        RadioPriorityAnalog1.Checked = True
                    ElseIf amp.MainInputSelect.OutSelect(2) = 6 Then
                        amp.MainInputSelect.OutSelect(2) = 5
                        amp.MainInputSelect.WriteRouter()
                        RadioPriorityAnalog2.Checked = True

                    Else
                        If amp.MainInputSelect.OutSelect(2) = 1 Then RadioPriorityCalrilix1.Checked = True
                        If amp.MainInputSelect.OutSelect(2) = 2 Then RadioPriorityCalrilix2.Checked = True
                        If amp.MainInputSelect.OutSelect(2) = 3 Then RadioPriorityAnalog1.Checked = True
                        If amp.MainInputSelect.OutSelect(2) = 5 Then RadioPriorityAnalog2.Checked = True
                    End If
                End If
            End If
        Else
            RadioPriorityNone.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' For firmware below 8.0 the codes follow InputNum directly and nothing is rewritten. The None
    ''' radios are never checked here, so code 0 or an unknown code leaves the radios as they were.
    ''' </summary>
    Private Sub CheckRadioButtonsForNoblesse(ByVal amp As IAmp)
        'sets value of selection for main combo boxes
        If amp.MainInputSelect.OutSelect(1) = 1 Then RadioMainCalrilix1.Checked = True
        If amp.MainInputSelect.OutSelect(1) = 2 Then RadioMainCalrilix2.Checked = True
        If amp.MainInputSelect.OutSelect(1) = 3 Then RadioMainAnalog1.Checked = True
        If amp.MainInputSelect.OutSelect(1) = 5 Then RadioMainAnalog2.Checked = True
        If amp.MainInputSelect.OutSelect(1) = 4 Then RadioMainAES1.Checked = True
        If amp.MainInputSelect.OutSelect(1) = 6 Then RadioMainAES2.Checked = True

        If amp.MainInputSelect.OutSelect(2) = 1 Then RadioPriorityCalrilix1.Checked = True
        If amp.MainInputSelect.OutSelect(2) = 2 Then RadioPriorityCalrilix2.Checked = True
        If amp.MainInputSelect.OutSelect(2) = 3 Then RadioPriorityAnalog1.Checked = True
        If amp.MainInputSelect.OutSelect(2) = 5 Then RadioPriorityAnalog2.Checked = True
        If amp.MainInputSelect.OutSelect(2) = 4 Then RadioPriorityAES1.Checked = True
        If amp.MainInputSelect.OutSelect(2) = 6 Then RadioPriorityAES2.Checked = True
    End Sub

    ''' <summary>
    ''' From 8.0 up to, but not including, 8.32, the AES pair takes codes 3 and 4 and the analog
    ''' pair takes 5 and 6, unlike InputNum. As in the previous decoder, None is never checked.
    ''' </summary>
    Private Sub CheckRadioButtonsForVcristalV8_027(ByVal amp As IAmp)
        'Sets value of selection for main combo boxes
        If amp.MainInputSelect.OutSelect(1) = 1 Then RadioMainCalrilix1.Checked = True
        If amp.MainInputSelect.OutSelect(1) = 2 Then RadioMainCalrilix2.Checked = True
        If amp.MainInputSelect.OutSelect(1) = 3 Then RadioMainAES1.Checked = True
        If amp.MainInputSelect.OutSelect(1) = 4 Then RadioMainAES2.Checked = True
        If amp.MainInputSelect.OutSelect(1) = 5 Then RadioMainAnalog1.Checked = True
        If amp.MainInputSelect.OutSelect(1) = 6 Then RadioMainAnalog2.Checked = True

        If amp.MainInputSelect.OutSelect(2) = 1 Then RadioPriorityCalrilix1.Checked = True
        If amp.MainInputSelect.OutSelect(2) = 2 Then RadioPriorityCalrilix2.Checked = True
        If amp.MainInputSelect.OutSelect(2) = 3 Then RadioPriorityAES1.Checked = True
        If amp.MainInputSelect.OutSelect(2) = 4 Then RadioPriorityAES2.Checked = True
        If amp.MainInputSelect.OutSelect(2) = 5 Then RadioPriorityAnalog1.Checked = True
        If amp.MainInputSelect.OutSelect(2) = 6 Then RadioPriorityAnalog2.Checked = True
    End Sub

    ''' <summary>
    ''' Firmware from 8.32 on numbers the inputs as InputNum does, and each name is the end of its
    ''' radio's name. The radio is checked from code, so no change is sent back to the amp; codes
    ''' InputNum does not know check nothing.
    ''' </summary>
    Private Sub MainInputChangedInternal(ByVal InputCode As Integer)
        ' For example, code 5 is Analog2 and checks RadioMainAnalog2 in PanelMain, and code 0
        ' checks RadioMainNone.
        If [Enum].IsDefined(GetType(InputNum), InputCode) Then CType(PanelMain.Controls("RadioMain" & CType(InputCode, InputNum).ToString), RadioButton).Checked = True
    End Sub

    Private Sub PriorityInputChangedInternal(ByVal InputCode As Integer)
        ' The same lookup inside PanelPriority; for example, code 6 checks RadioPriorityAES2.
        If [Enum].IsDefined(GetType(InputNum), InputCode) Then CType(PanelPriority.Controls("RadioPriority" & CType(InputCode, InputNum).ToString), RadioButton).Checked = True
    End Sub

    ''' <summary>
    ''' Names the monitor outputs after the amp's channels and hides those of channels it does not
    ''' have.
    ''' </summary>
    Private Sub SetUpChannels(ByVal amp As IAmp)
        ' Nothing leaves every row's visibility as it was, while an empty array hides all three
        ' rows.
        If amp.ChannelNames Is Nothing Then Exit Sub
        Dim Labels As AntiAliasLabel() = {LabelCNOutFB1, LabelCNOutFB2, LabelCNOutFB3}
        Dim Out1 As RadioButton() = {RadioCNOut1FB1, RadioCNOut1FB2, RadioCNOut1FB3}
        Dim Out2 As RadioButton() = {RadioCNOut2FB1, RadioCNOut2FB2, RadioCNOut2FB3}
        For Channel As Integer = 0 To 2
            ' For example, with two channel names the first two rows are shown and labelled, and
            ' the third row is hidden in both output panels.
            Dim Present As Boolean = Channel < amp.ChannelNames.Length
            Labels(Channel).Visible = Present
            Out1(Channel).Visible = Present
            Out2(Channel).Visible = Present
            If Present Then Labels(Channel).Text = "Monitor (" & amp.ChannelNames(Channel) & ")"
        Next
    End Sub

    ''' <summary>
    ''' Shows a group's settings: it resets the panel's look, sets the pad, presence and CN receive
    ''' routing only for CICArray groups, and then shows the input selections.
    ''' </summary>
    Public Sub SyncToGroup(ByVal group As RCData.IGroup)
        ' Hiding everything first leaves any group that is not a CICArray with the amp-only
        ' controls hidden; the array branch then re-shows only what it uses.
        ChangeLookForGroup()
        If TypeOf group Is CICArray Then
            PadButton.Visible = True
            If DirectCast(group, CICArray).InputPadOn Then
                PadButton.BackgroundImage = My.Resources.volts_watts_on
                PadButton.ForeColor = Color.Lime
                ICArrayLabel.Visible = True
            Else
                PadButton.BackgroundImage = My.Resources.volts_watts_off1
                PadButton.ForeColor = Color.White
                ICArrayLabel.Visible = False
            End If
            PresenceAnalog1Panel.Visible = True
            PresenceAnalog2Panel.Visible = True
            PresenceCalrilix1Panel.Visible = True
            PresenceCalrilix2Panel.Visible = True
            PresenceAES1Panel.Visible = True
            PresenceAES2Panel.Visible = True

            PresenceAnalog1.Visible = True
            PresenceAnalog2.Visible = True
            PresenceCalrilix1.Visible = True
            PresenceCalrilix2.Visible = True
            PresenceAES1.Visible = True
            PresenceAES2.Visible = True

            ' Array groups hide the attribute checkboxes and the CN transmit side, leaving only
            ' the receive routing visible.
            InputCheck.Visible = False
            DuckerCheck.Visible = False
            CNRoutingPanel.Visible = True

            DSPOutLabel.Visible = False
            CNOut1.Visible = False
            CNOut2.Visible = False
            CNTx1Ch1.Visible = False
            CNTx1Ch2.Visible = False
            CNTx2Ch1.Visible = False
            CNTx2Ch2.Visible = False
            CNTx1.Visible = False
            CNTx2.Visible = False

            ' The receive bundles are indexed 1 and 2 on the array and are written straight into
            ' the two bundle boxes.
            CNRx1Bundle.Value = DirectCast(group, CICArray).RxBundle(1)
            CNRx2Bundle.Value = DirectCast(group, CICArray).RxBundle(2)
            Dim RxNum As Integer
            Dim RxCh As Integer
            ' Connections are rebuilt from scratch on each sync, so lines left from a previous
            ' group are dropped.
            CNIOCanvas.Connections.Clear()
            For CNIn As Integer = 1 To 2
                Dim IO() As Integer = DirectCast(group, CICArray).CNIOConnection(CNIn)
                If Not IO Is Nothing Then
                    RxNum = IO(0)
                    RxCh = IO(1)
                    ' Only receivers 1 to 2 and channels 1 to 8 are drawn; for example, IO {2, 5}
                    ' for input 1 colours CNRx2Ch5 blue and links it to CNIn1. A Nothing or
                    ' out-of-range pair draws nothing for that input.
                    If RxNum > 0 And RxNum <= 2 And RxCh > 0 And RxCh <= 8 Then
                        Me.CNRoutingPanel.Controls("CNRx" & RxNum & "Ch" & RxCh).BackColor = Color.Blue
                        CNIOCanvas.Connections.Add(New CNIOConnection(Me.CNRoutingPanel.Controls("CNRx" & RxNum & "Ch" & RxCh), Me.CNRoutingPanel.Controls("CNIn" & CNIn.ToString)))
                    End If
                End If
            Next
        End If
        ' This runs for every group type, after the look has been set.
        SyncGroupInput(group)
    End Sub
    ''' <summary>
    ''' Hides every control a group does not use, including both CN output panels and their labels;
    ''' nothing is made visible here.
    ''' </summary>
    Private Sub ChangeLookForGroup()
        PadButton.Visible = False
        PresenceAnalog1Panel.Visible = False
        PresenceAnalog2Panel.Visible = False
        PresenceCalrilix1Panel.Visible = False
        PresenceCalrilix2Panel.Visible = False
        PresenceAES1Panel.Visible = False
        PresenceAES2Panel.Visible = False

        PresenceAnalog1.Visible = False
        PresenceAnalog2.Visible = False
        PresenceCalrilix1.Visible = False
        PresenceCalrilix2.Visible = False
        PresenceAES1.Visible = False
        PresenceAES2.Visible = False

        CalrilixLabel.Visible = False
        Cob1Label.Visible = False
        PanelCNOut1.Visible = False
        Cob2Label.Visible = False
        PanelCNOut2.Visible = False
        MonitorIcon.Visible = False
        LabelCNOutNone.Visible = False
        LabelCNOutAnalog1.Visible = False
        LabelCNOutAnalog2.Visible = False
        LabelCNOutMain.Visible = False
        LabelCNOutPriority.Visible = False
        LabelCNOutFBMix.Visible = False
        LabelCNOutFB1.Visible = False
        LabelCNOutFB2.Visible = False
        LabelCNOutFB3.Visible = False
        CNRoutingPanel.Visible = False
    End Sub
    ''' <summary>
    ''' Group codes are 1 Calrilix1, 2 Calrilix2, 3 Analog1, 4 AES1, 5 Analog2, 6 AES2, for both
    ''' MainInputSelect and AuxChannelSelect.
    ''' </summary>
    Private Sub SyncGroupInput(ByVal group As RCData.IGroup)
        'sets value of selection for main combo boxes
        If group.MainInputSelect > 0 Then
            ' A code above 6 clears None but checks no radio.
            RadioMainNone.Checked = False
            If group.MainInputSelect = 1 Then RadioMainCalrilix1.Checked = True
            If group.MainInputSelect = 2 Then RadioMainCalrilix2.Checked = True
            If group.MainInputSelect = 3 Then RadioMainAnalog1.Checked = True
            If group.MainInputSelect = 5 Then RadioMainAnalog2.Checked = True
            If group.MainInputSelect = 4 Then RadioMainAES1.Checked = True
            If group.MainInputSelect = 6 Then RadioMainAES2.Checked = True
        Else
            RadioMainNone.Checked = True
        End If
        If group.AuxChannelSelect > 0 Then
            RadioPriorityNone.Checked = False
            If group.AuxChannelSelect = 1 Then RadioPriorityCalrilix1.Checked = True
            If group.AuxChannelSelect = 2 Then RadioPriorityCalrilix2.Checked = True
            If group.AuxChannelSelect = 3 Then RadioPriorityAnalog1.Checked = True
            If group.AuxChannelSelect = 5 Then RadioPriorityAnalog2.Checked = True
            If group.AuxChannelSelect = 4 Then RadioPriorityAES1.Checked = True
            If group.AuxChannelSelect = 6 Then RadioPriorityAES2.Checked = True
        Else
            RadioPriorityNone.Checked = True
        End If
        ' Both selection panels are disabled, so a group's inputs are only displayed here. The two
        ' checkboxes instead reflect the group's Input and Ducker attributes.
        PanelMain.Enabled = False

        ' The enabled state comes through a cast to IAdjustable, so a group that doesn't implement
        ' it makes this throw.
        InputCheck.Enabled = CType(group, IAdjustable).isAttributeEnabled("Input")
        InputCheck.Checked = group.isAttributeInUse("Input")
        PanelPriority.Enabled = False

        DuckerCheck.Enabled = CType(group, IAdjustable).isAttributeEnabled("Ducker")
        DuckerCheck.Checked = group.isAttributeInUse("Ducker")
    End Sub

#End Region
#Region "Mode changes"
    ''' <summary>
    ''' Designer mode enables every editable control, whatever an earlier sync or mode disabled.
    ''' </summary>
    Public Sub SetDesignerMode()
        InputCheck.Enabled = True
        PanelMain.Enabled = True
        PadButton.Enabled = True
        DuckerCheck.Enabled = True
        PanelPriority.Enabled = True
        PanelCNOut1.Enabled = True
        PanelCNOut2.Enabled = True
        CNRoutingPanel.Enabled = True
        BeamButton.Enabled = True
        LoadPresetButton.Enabled = True
        LoadPresetUpDown.Enabled = True
    End Sub

    Public Sub SetOperatorMode()

        ' Operator rights can only lower these four controls. One that is already disabled, such
        ' as PanelMain after SyncGroupInput, stays disabled even when OperatorDetails.Main is
        ' True, while the remaining controls are set outright.
        If InputCheck.Enabled = True Then InputCheck.Enabled = GlobalFunctions.OperatorDetails.Main
        If PanelMain.Enabled = True Then PanelMain.Enabled = GlobalFunctions.OperatorDetails.Main
        If DuckerCheck.Enabled = True Then DuckerCheck.Enabled = GlobalFunctions.OperatorDetails.Priority
        If PanelPriority.Enabled = True Then PanelPriority.Enabled = GlobalFunctions.OperatorDetails.Priority
        PadButton.Enabled = GlobalFunctions.OperatorDetails.Main
        PanelCNOut1.Enabled = GlobalFunctions.OperatorDetails.CNOut
        PanelCNOut2.Enabled = GlobalFunctions.OperatorDetails.CNOut
        CNRoutingPanel.Enabled = GlobalFunctions.OperatorDetails.CNRouting
        BeamButton.Enabled = GlobalFunctions.OperatorDetails.BeamSteering
        LoadPresetButton.Enabled = GlobalFunctions.OperatorDetails.LoadPreset
        LoadPresetUpDown.Enabled = GlobalFunctions.OperatorDetails.LoadPreset
    End Sub
    ''' <summary>
    ''' Unlike operator mode, each control here is set outright from SupervisorDetails, so this can
    ''' re-enable panels that a group sync disabled.
    ''' </summary>
    Public Sub SetSupervisorMode()
        InputCheck.Enabled = GlobalFunctions.SupervisorDetails.Main
        PanelMain.Enabled = GlobalFunctions.SupervisorDetails.Main
        PadButton.Enabled = GlobalFunctions.SupervisorDetails.Main
        DuckerCheck.Enabled = GlobalFunctions.SupervisorDetails.Priority
        PanelPriority.Enabled = GlobalFunctions.SupervisorDetails.Priority
        PanelCNOut1.Enabled = GlobalFunctions.SupervisorDetails.CNOut
        PanelCNOut2.Enabled = GlobalFunctions.SupervisorDetails.CNOut
        CNRoutingPanel.Enabled = GlobalFunctions.SupervisorDetails.CNRouting
        BeamButton.Enabled = GlobalFunctions.SupervisorDetails.BeamSteering
        LoadPresetButton.Enabled = GlobalFunctions.SupervisorDetails.LoadPreset
        LoadPresetUpDown.Enabled = GlobalFunctions.SupervisorDetails.LoadPreset

    End Sub
#End Region

    ''' <summary>
    ''' Any key other than Return turns the box red to mark the text as uncommitted; Return turns it
    ''' black and leaves the key to the control.
    ''' </summary>
    Private Sub NumericUpDown_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
      Handles CNRx1Bundle.KeyPress, CNRx2Bundle.KeyPress, _
                CNTx1Bundle.KeyPress, CNTx2Bundle.KeyPress

        With DirectCast(sender, NumericUpDown)
            If e.KeyChar.Equals(ChrW(Keys.Return)) Then
                .ForeColor = Color.Black
                e.Handled = False
                Exit Sub
            End If
            .ForeColor = Color.Red
        End With
    End Sub
    Private Sub NumericUpDown_LoseFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles CNRx1Bundle.LostFocus, CNRx2Bundle.LostFocus, _
                CNTx1Bundle.LostFocus, CNTx2Bundle.LostFocus


        ' Black means nothing is pending, for example after Return, so only a red box is checked
        ' here.
        If (DirectCast(sender, NumericUpDown).ForeColor <> Color.Black) Then
            'You have to have the "Control" then "Part"
            DirectCast(sender, NumericUpDown).ForeColor = Color.Black
            Dim test As Double
            ' Text that doesn't parse is replaced by the current Value.
            If Not TryParseDouble(DirectCast(sender, NumericUpDown).Text, test) Then
                DirectCast(sender, NumericUpDown).Text = DirectCast(sender, NumericUpDown).Value
                Exit Sub
            End If
            ' Text within Minimum and Maximum is committed to Value; with a range of 1 to 8, for
            ' example, typing 5 commits and typing 12 reverts to the old Value. FocusLost is True
            ' only while that assignment runs.
            If System.Convert.ToDouble(DirectCast(sender, NumericUpDown).Minimum) <= test And System.Convert.ToDouble(DirectCast(sender, NumericUpDown).Maximum) >= test Then
                FocusLost = True
                ' Value is assigned from the text through the language's implicit string
                ' conversion.
                DirectCast(sender, NumericUpDown).Value = DirectCast(sender, NumericUpDown).Text
                FocusLost = False
            Else
                DirectCast(sender, NumericUpDown).Text = DirectCast(sender, NumericUpDown).Value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the click on to the control's subscribers, with no data.
    ''' </summary>
    Private Sub BeamButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeamButton.Click
        RaiseEvent BeamButton_Clicked()
    End Sub

    Private Sub LoadPresetButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadPresetButton.Click
        RaiseEvent LoadPresetButton_Clicked()
    End Sub

    ''' <summary>
    ''' Handler signatures for the panel's events. The two click handlers above raise the
    ''' parameterless ones, and the Rx and Tx handlers carry a unit number together with a bundle, a
    ''' channel or a bit resolution.
    ''' </summary>
    Public Delegate Sub AESEBUModeChangedEventHandler()
    Public Delegate Sub BeamButton_ClickedEventHandler()
    Public Delegate Sub CNOut1ChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub CNOut2ChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub CNRxBundleChangedEventHandler(ByVal RxNum As Integer, ByVal NewBundle As Integer)
    Public Delegate Sub CNTxBRChangedEventHandler(ByVal TxNum As Integer, ByVal ChNum As Integer, ByVal NewBR As IBundles.BitResolution)
    Public Delegate Sub CNTxBundleChangedEventHandler(ByVal TxNum As Integer, ByVal NewBundle As Integer)
    Public Delegate Sub DuckerCheck_ChangedEventHandler(ByVal Checked As Boolean)
    Public Delegate Sub InputCheck_ChangedEventHandler(ByVal Checked As Boolean)
    Public Delegate Sub LoadPresetButton_ClickedEventHandler()
    Public Delegate Sub MainInputChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub NewCNIOConnectionRxEventHandler(ByVal InNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer)
    Public Delegate Sub NewCNIOConnectionTxEventHandler(ByVal OutNum As Integer, ByVal TxNum As Integer, ByVal ChNum As Integer)
    Public Delegate Sub PadButtonClickEventHandler(ByVal PadOn As Boolean)
    Public Delegate Sub PriorityInputChangedEventHandler(ByVal NewValue As Integer)
End Class

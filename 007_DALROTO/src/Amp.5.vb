Imports System.net
Imports System.threading
Imports System.reflection
Imports RCData.Amp
Imports RCData.Zone
Imports BwBase.TwoWay
Imports BwBase.MacDict
Imports System.Runtime.InteropServices
Imports Beamware2Library.IPFunctions

Imports RCData

Partial Public Class Amp
    Inherits SystemGroupItem

    Private Sub UpdateIOPageData() Handles myAmp.LEDDataReady
        '   This subroutine loops through each bundle and
        '   reads the status out of the function.  The function contains all the
        '   necessary logic to define what the status is at that given time.  We then
        '   run a preregistered list of possible colors and assign the right one.

        If InvokeRequired Then
            Try
                ' LEDDataReady can be raised off the UI thread. The call is re-run on the UI
                ' thread and this call returns, and any exception from Invoke is discarded.
                Invoke(New MethodInvoker(AddressOf UpdateIOPageData))
            Catch ex As Exception
            End Try
            Exit Sub
        End If

        ' Check Calrilix/Analog Presence and modify layout accordingly.
        Dim c1Pres As Boolean
        Dim c2Pres As Boolean
        Dim a1Pres As Boolean
        Dim a2Pres As Boolean
        Dim AES1Pres As Boolean
        Dim AES2Pres As Boolean

        Try
            c1Pres = myAmp.PresenceCN1.Presence
            c2Pres = myAmp.PresenceCN2.Presence

            ' The colour is only changed when it differs, so each ON/OFF transition is logged once
            ' rather than on every LEDDataReady event.
            If c1Pres And BigPanel._ConnectPanel.PresenceCalrilix1.BackColor <> Color.Lime Then
                BigPanel._ConnectPanel.PresenceCalrilix1.BackColor = Color.Lime
                Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") CN1 ON.")
                logOutput = 0
            End If
            If Not c1Pres And BigPanel._ConnectPanel.PresenceCalrilix1.BackColor <> Color.Black Then
                BigPanel._ConnectPanel.PresenceCalrilix1.BackColor = Color.Black
                Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") CN1 OFF.")
            End If

            If c2Pres And BigPanel._ConnectPanel.PresenceCalrilix2.BackColor <> Color.Lime Then
                BigPanel._ConnectPanel.PresenceCalrilix2.BackColor = Color.Lime
                Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") CN2 ON.")
                logOutput = 0
            End If
            If Not c2Pres And BigPanel._ConnectPanel.PresenceCalrilix2.BackColor <> Color.Black Then
                BigPanel._ConnectPanel.PresenceCalrilix2.BackColor = Color.Black
                Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") CN2 OFF.")
            End If

            a1Pres = myAmp.PresenceA1.Presence
            a2Pres = myAmp.PresenceA2.Presence

            Select Case myAmp.AmpModel
                Case "ICR", "IC16/8R", "ICL-FR"
                    AES1Pres = CType(myAmp, RCData.IIconyx).PresenceAES1.Presence
                    AES2Pres = CType(myAmp, RCData.IIconyx).PresenceAES2.Presence
                    ' On boards where IsNewBoard(0) is False, the AES channels are crossed and
                    ' their presence only counts while AESOn is set. This matches the 4/6 swap in
                    ' MainInput_Changed and PriorityInput_Changed.
                    If Not CType(myAmp, RCData.IIconyx).IsNewBoard(0) Then
                        AES1Pres = CType(myAmp, RCData.IIconyx).PresenceAES2.Presence And CType(myAmp, RCData.IIconyx).AESOn
                        AES2Pres = CType(myAmp, RCData.IIconyx).PresenceAES1.Presence And CType(myAmp, RCData.IIconyx).AESOn
                    End If

                    If a1Pres And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Lime Then
                        BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Lime
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") A1 ON.")
                        logOutput = 0
                    End If
                    If Not a1Pres And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then
                        BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") A1 OFF.")
                    End If

                    If a2Pres And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Lime Then
                        BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Lime
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") A2 ON.")
                        logOutput = 0
                    End If
                    If Not a2Pres And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then
                        BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") A2 OFF.")
                    End If

                    If AES1Pres And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Lime Then
                        BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Lime
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") AES1 ON.")
                        logOutput = 0
                    End If
                    If Not AES1Pres And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then
                        BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") AES1 OFF.")
                    End If

                    If AES2Pres And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Lime Then
                        BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Lime
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") AES2 ON.")
                    End If
                    If Not AES2Pres And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then
                        BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") AES2 OFF.")
                    End If

                Case "ICLiveR", "ICSquaredR"
                    AES1Pres = CType(myAmp, RCData.IIconyx).PresenceAES1.Presence
                    AES2Pres = CType(myAmp, RCData.IIconyx).PresenceAES2.Presence
                    If Not CType(myAmp, RCData.IIconyx).IsNewBoard(0) Then
                        AES1Pres = CType(myAmp, RCData.IIconyx).PresenceAES2.Presence And CType(myAmp, RCData.IIconyx).AESOn
                        AES2Pres = CType(myAmp, RCData.IIconyx).PresenceAES1.Presence And CType(myAmp, RCData.IIconyx).AESOn
                    End If
                    ' For these models, Analog1 and the AES indicators are exclusive: AESEBU
                    ' decides which lights, and the other is forced black. Analog2 always follows
                    ' a2Pres.
                    If Not myAmp.AESEBU Then
                        If a1Pres And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Lime
                        End If
                        If Not a1Pres And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                        End If
                        BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                        BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                    Else
                        If AES1Pres And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Lime
                        End If
                        If Not AES1Pres And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                        End If
                        If AES2Pres And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Lime
                        End If
                        If Not AES2Pres And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                        End If
                        BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                    End If
                    If a2Pres And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Lime Then
                        BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Lime
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") A2 ON.")
                    End If
                    If Not a2Pres And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then
                        BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black
                        Log("Amp '" & myAmp.Name & "' (" & myAmp.MACAddress & ") A2 OFF.")
                    End If
                ' For other models in AES/EBU mode, the analog presence flags drive the AES
                ' indicators and both analog indicators stay black.
                Case Else
                    If Not myAmp.AESEBU Then
                        If a1Pres And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Lime
                        End If
                        If Not a1Pres And BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                        End If
                        If a2Pres And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Lime
                        End If
                        If Not a2Pres And BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black
                        End If
                        If BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                        End If
                        If BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                        End If
                    Else
                        If BigPanel._ConnectPanel.PresenceAnalog1.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                        End If
                        If BigPanel._ConnectPanel.PresenceAnalog2.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black
                        End If
                        If a1Pres And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Lime
                        End If
                        If Not a1Pres And BigPanel._ConnectPanel.PresenceAES1.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                        End If
                        If a2Pres And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Lime Then
                            BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Lime
                        End If
                        If Not a2Pres And BigPanel._ConnectPanel.PresenceAES2.BackColor <> Color.Black Then
                            BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
                        End If
                    End If
            End Select

            ' Update Bundle Routing Information

            For c1 As Integer = 1 To 2
                ' There are 2 receive bundles with 8 channels each, giving 16 labels. The transmit
                ' loop below covers 2 bundles with 2 channels, giving 4 labels.
                For c2 As Integer = 1 To 8
                    Dim CurStatus As RCData.IBundles.ChannelStatus
                    CurStatus = myAmp.RxBundles.Status(c1, c2)
                    ' Labels are looked up by name, for example "CNRx2" then "CNDataRx2Ch5". If a
                    ' name does not match, Controls returns Nothing and the exception ends this
                    ' Try, so the remaining labels are not updated.
                    Dim CurStatusLabel As Control = BigPanel._ConnectPanel.CNRoutingPanel.Controls("CNRx" & c1).Controls("CNDataRx" & c1 & "Ch" & c2)
                    If CurStatusLabel.Text <> CurStatus.SubFormatString Then
                        CurStatusLabel.Text = CurStatus.SubFormatString
                        CurStatusLabel.Refresh()
                    End If

                    If CurStatusLabel.ForeColor <> Color.Black Then CurStatusLabel.ForeColor = Color.Black
                    If CurStatusLabel.BackColor <> CType(CurStatus.StatusColor, Color) Then CurStatusLabel.BackColor = CType(CurStatus.StatusColor, Color)
                Next
            Next
            For c1 As Integer = 1 To 2
                For c2 As Integer = 1 To 2
                    Dim CurStatus As RCData.IBundles.ChannelStatus
                    CurStatus = myAmp.TxBundles.Status(c1, c2)
                    Dim CurStatusLabel As Control = BigPanel._ConnectPanel.CNRoutingPanel.Controls("CNTx" & c1).Controls("CNDataTx" & c1 & "Ch" & c2)

                    ' An empty SubFormatString leaves the previous transmit label text in place.
                    If CurStatusLabel.Text <> CurStatus.SubFormatString And CurStatus.SubFormatString <> "" Then
                        CurStatusLabel.Text = CurStatus.SubFormatString
                    End If

                    If CurStatusLabel.BackColor <> CType(CurStatus.StatusColor, Color) Then CurStatusLabel.BackColor = CType(CurStatus.StatusColor, Color)
                    If CurStatusLabel.ForeColor <> Color.Black Then CurStatusLabel.ForeColor = Color.Black
                Next
            Next

        Catch ex As Exception
        End Try

        ' Update Menu Routing Information
        Try
            ' This is a separate Try so the menu colours still update when the panel update above
            ' throws.
            Dim CurStatus As RCData.IBundles.ChannelStatus
            Dim CurInputMenu As ToolStripMenuItem
            Dim CurInputMenu2 As ToolStripMenuItem
            For c1 As Integer = 1 To 2
                For c2 As Integer = 1 To 8
                    CurStatus = myAmp.RxBundles.Status(c1, c2)
                    CurInputMenu = RoutingPanel.RoutingContextMenuStrip.CalrilixInputMenu1.DropDownItems("CN1R" & c1 & "Ch" & c2)
                    CurInputMenu2 = RoutingPanel.RoutingContextMenuStrip.CalrilixInputMenu2.DropDownItems("CN2R" & c1 & "Ch" & c2)
                    ' Only the first menu item's colour is compared, and both menus are set
                    ' together, so the second menu relies on staying in step with the first.
                    If CurInputMenu.ForeColor <> CType(CurStatus.StatusColor, Color) Then
                        CurInputMenu.ForeColor = CType(CurStatus.StatusColor, Color)
                        CurInputMenu2.ForeColor = CType(CurStatus.StatusColor, Color)
                    End If
                Next
            Next
        Catch ex As Exception
        End Try

    End Sub

    Private Sub presenceChanged(ByVal newPresence As Boolean) Handles myAmp.PresenceChanged
        If newPresence Then
            TinyPanel.SignalPresentButton.BackgroundImage = My.Resources.small_signal_on

        Else
            TinyPanel.SignalPresentButton.BackgroundImage = My.Resources.small_signal_off
        End If
    End Sub


    Private Function AESEBU_ModeChange(ByVal AESon As Boolean) As Boolean
        ' Returns TRUE if successful.

        Me.Cursor = Cursors.WaitCursor

        Dim c As Integer = 0
        Dim isOK As Boolean = True
        Dim IMMute As Boolean = True


        For Each MuteState As Boolean In myAmp.MutesOn
            If Not MuteState Then
                IMMute = False
            End If
        Next

        If AESon Then
            ' Each failed SwitchAESEBU call adds 1 to c, and c = 3 counts as failure. And
            ' evaluates both operands, so SwitchAESEBU is called once more when c is already 3,
            ' giving up to four calls per switch.
            Do While myAmp.SwitchAESEBU(True) = False And c < 3
                c += 1
            Loop
            If c = 3 Then
                MsgBox("Switching to AES/EBU input mode failed.", MsgBoxStyle.MsgBoxSetForeground)
                isOK = False
            End If
        Else
            Do While myAmp.SwitchAESEBU(False) = False And c < 3
                c += 1
            Loop
            If c = 3 Then
                MsgBox("Switching from AES/EBU input mode failed.", MsgBoxStyle.MsgBoxSetForeground)
                isOK = False
            End If
        End If
        Me.Cursor = Cursors.Default
        ' Returns False only when c reaches 3. The cursor is reset on both paths.
        Return isOK
    End Function

    Private Sub MainInput_Changed(ByVal NewInput As Integer) Handles BigPanel.MainInputChanged
        ' ' Analog Inputs are actually AES for new analog boards.
        'Input 4 is AES1; 6 is AES2

        If TypeOf myAmp Is RCData.IIconyx Then
            ' Reverse inputs 4 and 6 if their the OLD TYPE icons
            If Not CType(myAmp, RCData.IIconyx).IsNewBoard(0) Then
                If NewInput = 4 Then
                    NewInput = 6

                ElseIf NewInput = 6 Then
                    NewInput = 4
                End If
            End If
        End If

        Dim PlainLink As Boolean = True
        If TypeOf myAmp Is RCData.IIconyx Then
            PlainLink = Not CType(myAmp, RCData.IIconyx).IsNewBoard(0)
        End If

        If (NewInput = 4 Or NewInput = 6) And Not myAmp.AESEBU And PlainLink Then
            If Not AESEBU_ModeChange(True) Then
                ' If the mode switch fails, the main output is set to 0 and the panel is resynced
                ' from the amp, so the UI does not show the AES input as selected.
                myAmp.MainInputSelect.OutSelect(1) = 0
                SyncConnectData()
            Else
                myAmp.MainInputSelect.OutSelect(1) = NewInput

                ' Priority inputs 3 and 5 are moved onto the AES input not taken by main: main 4
                ' moves priority to 6, and main 6 moves it to 4.
                If myAmp.MainInputSelect.OutSelect(2) = 3 Or myAmp.MainInputSelect.OutSelect(2) = 5 Then
                    If NewInput = 4 Then
                        myAmp.MainInputSelect.OutSelect(2) = 6
                    Else
                        myAmp.MainInputSelect.OutSelect(2) = 4
                    End If
                    SyncConnectData()
                End If
                BigPanel._ConnectPanel.PresenceAnalog1.BackColor = Color.Black
                BigPanel._ConnectPanel.PresenceAnalog2.BackColor = Color.Black
            End If
        ElseIf Not (NewInput = 4 Or NewInput = 6) And myAmp.AESEBU And PlainLink Then

            If Not AESEBU_ModeChange(False) Then
                myAmp.MainInputSelect.OutSelect(1) = 0
            Else
                myAmp.MainInputSelect.OutSelect(1) = NewInput

                ' Leaving AES/EBU mode moves an AES priority input (4 or 6) to an analog one: main
                ' 3 moves priority to 5, any other main input moves it to 3.
                If myAmp.MainInputSelect.OutSelect(2) = 4 Or myAmp.MainInputSelect.OutSelect(2) = 6 Then
                    If NewInput = 3 Then
                        myAmp.MainInputSelect.OutSelect(2) = 5
                    Else
                        myAmp.MainInputSelect.OutSelect(2) = 3
                    End If
                    SyncConnectData()
                End If
                BigPanel._ConnectPanel.PresenceAES1.BackColor = Color.Black
                BigPanel._ConnectPanel.PresenceAES2.BackColor = Color.Black
            End If
        ElseIf Not PlainLink And ParseDouble(myAmp.DSPversion.Substring(1, 4)) >= 8 Then
            If ParseDouble(myAmp.DSPversion.Substring(1, 4)) >= 8.32 Then 'analog inputs 1&2, then aes inputs 1&2
                ' From DSP 8.32 the router takes panel inputs 1, 2, 3 and 5 as router inputs 1 to
                ' 4. Panel inputs 4 and 6 leave OutSelect(1) unchanged here.
                Select Case NewInput
                    Case 1
                        myAmp.MainInputSelect.OutSelect(1) = 1
                    Case 2
                        myAmp.MainInputSelect.OutSelect(1) = 2
                    Case 3
                        myAmp.MainInputSelect.OutSelect(1) = 3
                    Case 5
                        myAmp.MainInputSelect.OutSelect(1) = 4
                End Select
                'don't virtual mute anything
                BigPanel._ConnectPanel.RadioPriorityAnalog1.Enabled = False
                BigPanel._ConnectPanel.RadioPriorityAnalog2.Enabled = False
                BigPanel._ConnectPanel.RadioPriorityCalrilix1.Enabled = False
                BigPanel._ConnectPanel.RadioPriorityCalrilix2.Enabled = False
            Else 'analog inputs 1&2, then aes inputs 1&2
                ' For DSP below 8.32, panel numbers are remapped to router numbers: 1→1, 2→2, 4→3,
                ' 6→4, 3→5, 5→6. Router inputs 3 and 4 are the AES pair, so AES/EBU mode follows
                ' whether the main or the priority output uses either of them.
                Select Case NewInput
                    Case 1
                        NewInput = 1
                    Case 2
                        NewInput = 2
                    Case 4
                        NewInput = 3
                    Case 6
                        NewInput = 4
                    Case 3
                        NewInput = 5
                    Case 5
                        NewInput = 6
                End Select
                ' From here on NewInput holds the router number, not the panel number, so the mute
                ' check and presence switch at the end see the remapped value.
                myAmp.MainInputSelect.OutSelect(1) = NewInput ' ANALOG

                If Not myAmp.AESEBU And (myAmp.MainInputSelect.OutSelect(1) = 3 Or myAmp.MainInputSelect.OutSelect(1) = 4 Or myAmp.MainInputSelect.OutSelect(2) = 3 Or myAmp.MainInputSelect.OutSelect(2) = 4) Then
                    AESEBU_ModeChange(True)
                ElseIf myAmp.AESEBU And Not (myAmp.MainInputSelect.OutSelect(1) = 3 Or myAmp.MainInputSelect.OutSelect(1) = 4 Or myAmp.MainInputSelect.OutSelect(2) = 3 Or myAmp.MainInputSelect.OutSelect(2) = 4) Then
                    AESEBU_ModeChange(False)
                End If
            End If
        Else
            ' This branch is reached on a plain-link amp that needs no mode switch, or on a
            ' new-board amp with DSP below 8. Here AES/EBU mode follows whether main or priority
            ' uses panel input 4 or 6.
            myAmp.MainInputSelect.OutSelect(1) = NewInput

            If (NewInput = 4 Or NewInput = 6 Or myAmp.MainInputSelect.OutSelect(2) = 4 Or myAmp.MainInputSelect.OutSelect(2) = 6) And Not myAmp.AESEBU Then
                AESEBU_ModeChange(True)
            ElseIf myAmp.AESEBU And Not (NewInput = 4 Or NewInput = 6 Or myAmp.MainInputSelect.OutSelect(2) = 4 Or myAmp.MainInputSelect.OutSelect(2) = 6) Then
                AESEBU_ModeChange(False)
            End If
        End If

        ' The routing is written first, and the loop then waits for the SNMP set queue to drain,
        ' so the mixer mute below reaches the amp after the new routing. The loop has no timeout:
        ' it runs until SetSNMPQueueEmpty is True, polling every 5.
        myAmp.MainInputSelect.WriteRouter()

        While Not myAmp.CommController.SetSNMPQueueEmpty
            Wait(5)
        End While

        ' Override mixer input 2 is muted when main is 3, 4 or 6, or priority is 3, or priority is
        ' 0 while in AES/EBU mode. This applies only on plain-link amps.
        If (NewInput = 3 Or NewInput = 4 Or NewInput = 6 Or (myAmp.MainInputSelect.OutSelect(2) = 0 And myAmp.AESEBU) Or myAmp.MainInputSelect.OutSelect(2) = 3) And PlainLink Then
            myAmp.AnalogOverrideMixer.MuteIn(2)
        ElseIf PlainLink Then
            myAmp.AnalogOverrideMixer.UnMuteIn(2)
        End If

        ' update presence icon
        Select Case NewInput
            Case 3
                presenceChanged(myAmp.PresenceA1.Presence)
            Case 5
                presenceChanged(myAmp.PresenceA2.Presence)
            Case 1
                presenceChanged(myAmp.PresenceCN1.Presence)
            Case 2
                presenceChanged(myAmp.PresenceCN2.Presence)
            ' Panel inputs 4 and 6 leave the signal icon as it was.
            Case 4, 6
                ' AES's hs no presence
        End Select

    End Sub

    Private Sub PriorityInput_Changed(ByVal NewInput As Integer) Handles BigPanel.PriorityInputChanged
        Dim PlainLink As Boolean = True
        If TypeOf myAmp Is RCData.IIconyx Then
            PlainLink = Not CType(myAmp, RCData.IIconyx).IsNewBoard(0)
        End If

        If TypeOf myAmp Is RCData.IIconyx Then
            If Not CType(myAmp, RCData.IIconyx).IsNewBoard(0) Then
                If NewInput = 4 Then
                    NewInput = 6

                ElseIf NewInput = 6 Then
                    NewInput = 4
                End If
            Else
                If ParseDouble(myAmp.DSPversion.Substring(1, 4)) >= 8 Then
                    ' With DSP 8.32 and up, panel AES inputs 4 and 6 become router inputs 1 and 2
                    ' for the priority output.
                    If ParseDouble(myAmp.DSPversion.Substring(1, 4)) >= 8.32 Then
                        Select Case NewInput
                            Case 4
                                NewInput = 1
                            Case 6
                                NewInput = 2
                        End Select
                        ' don't disable mutes in IM section
                        BigPanel._ConnectPanel.RadioMainAES1.Enabled = False
                        BigPanel._ConnectPanel.RadioMainAES2.Enabled = False
                    Else
                        ' This is the same panel-to-router table as in MainInput_Changed. The mode
                        ' check uses the main output and the new priority input, both in router
                        ' numbering.
                        Select Case NewInput
                            Case 1
                                NewInput = 1
                            Case 2
                                NewInput = 2
                            Case 4
                                NewInput = 3
                            Case 6
                                NewInput = 4
                            Case 3
                                NewInput = 5
                            Case 5
                                NewInput = 6
                        End Select
                        If Not myAmp.AESEBU And (myAmp.MainInputSelect.OutSelect(1) = 3 Or myAmp.MainInputSelect.OutSelect(1) = 4 Or NewInput = 3 Or NewInput = 4) Then
                            AESEBU_ModeChange(True)
                        ElseIf myAmp.AESEBU And Not (myAmp.MainInputSelect.OutSelect(1) = 3 Or myAmp.MainInputSelect.OutSelect(1) = 4 Or NewInput = 3 Or NewInput = 4) Then
                            AESEBU_ModeChange(False)
                        End If
                    End If
                End If
            End If
        End If

        myAmp.MainInputSelect.OutSelect(2) = NewInput
        myAmp.MainInputSelect.WriteRouter()

        ' Input 2 is only muted here, never unmuted. Unmuting happens in MainInput_Changed.
        If (NewInput = 3 Or NewInput = 4 Or NewInput = 6) And PlainLink Then
            myAmp.AnalogOverrideMixer.MuteIn(2)
        End If
    End Sub

    ' CN Output Changed
    Private Sub CNOut1_Changed(ByVal NewOutput As Integer) Handles BigPanel.CNOut1Changed
        ' And evaluates both operands, so DSPversion is parsed for every amp type, not just
        ' IIconyx. On IIconyx with DSP 2 and up, outputs 1 and 2 are swapped.
        If TypeOf myAmp Is RCData.IIconyx And ParseDouble(myAmp.DSPversion.Substring(1, 4)) >= 2 Then
            If NewOutput = 2 Then
                NewOutput = 1
            ElseIf NewOutput = 1 Then
                NewOutput = 2
            End If
        End If

        myAmp.CNOutputSelect.OutSelect(1) = NewOutput
        myAmp.CNOutputSelect.WriteRouter()
    End Sub

End Class

Imports RCData
Imports System.Threading

Partial Public Class Amp
    Inherits SystemGroupItem

#Region "Variable Declaration"

#End Region

#Region "Events"
#End Region

#Region "UI Methods - THREAD SAFE ENABLED"
    ''' <summary>
    ''' Invoke is synchronous, so the label holds the new values when this returns.
    ''' </summary>
    Private Sub UpdateTinyPanelStatLabel()
        If TinyPanel.StatLabel.InvokeRequired Then
            ' MUST USE INVOKE BECAUSE BACKCOLOR PROPERTY CANNOT BE SET FROM ANOTHER THREAD
            TinyPanel.StatLabel.Invoke(New MethodInvoker(AddressOf UpdateTinyPanelStatLabel))
        Else
            TinyPanel.StatLabel.BackColor = _panelStatLabelColor
            TinyPanel.StatLabel.Text = _panelStatLabelText
        End If
    End Sub
    Private Sub UpdateRoutingPanelStatLabel()
        If RoutingPanel.StatLabel.InvokeRequired Then
            ' MUST USE INVOKE BECAUSE BACKCOLOR PROPERTY CANNOT BE SET FROM ANOTHER THREAD
            RoutingPanel.StatLabel.Invoke(New MethodInvoker(AddressOf UpdateRoutingPanelStatLabel))
        Else
            RoutingPanel.StatLabel.BackColor = _panelStatLabelColor
            RoutingPanel.StatLabel.Text = _panelStatLabelText
        End If
    End Sub
    Public Sub UpdateStatus(ByVal TextColor As System.Drawing.Color, ByVal StatString As String, ByVal LongString As String)
        _panelStatLabelColor = TextColor
        _panelStatLabelText = StatString
        UpdateTinyPanelStatLabel()
        ' The name label colour changes only when a MAC address is assigned. With an empty MAC it
        ' keeps its current colour.
        If myAmp.Alive And myAmp.MACAddress(0) <> "" Then
            BigPanel.NameLabel.BackColor = System.Drawing.Color.FromArgb(156, 157, 158)
        ElseIf Not myAmp.Alive And myAmp.MACAddress(0) <> "" Then
            BigPanel.NameLabel.BackColor = System.Drawing.Color.Red
        End If
        UpdateRoutingPanelStatLabel()
        ' TopLevelControl is Nothing until the item sits on a form. The cast expects that form to
        ' be a SpeakerNetForm.
        If Not Me.TopLevelControl Is Nothing Then
            Dim theForm = CType(Me.TopLevelControl, SpeakerNetForm)
            theForm.StatusLabel.Text = "Amp '" & Me.Name & "' has reported '" & LongString & "'"
        End If
    End Sub
#End Region

#Region "Item Event Handlers"
    Private Sub SelectedHandler() Handles RoutingPanel.ItemSelected
        SetSelected()
    End Sub
#End Region

#Region "myAmp Event Handlers"
    Private Sub StartedUp() Handles myAmp.StartedUp
        GlobalFunctions.Log(Me.Name & " (" & myAmp.MACAddress(0) & ") started up.")
        ' The restart is acted on only when the device is online, the bootloader is idle and
        ' restarts are not ignored. Otherwise the StartedUp event only gets logged.
        If myAmp.CommController.DeviceOnline(myAmp.MACAddress(0)) And myAmp.BootLoaderCurMode = (IAmp.BootLoaderMode.Idle) And Not myAmp.IgnoreRestarts Then
            Wait(1000)
            ampOnline()
        End If

    End Sub
#End Region

#Region "Info Panel MouseEvents"

    Private Sub infopanel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RoutingPanel.MouseDown, BigPanel.MouseDown, TinyPanel.MouseDown
        Me.BringToFront()
        If e.Button = Windows.Forms.MouseButtons.Left Or e.Button = Windows.Forms.MouseButtons.Right Then
            mousePosn1 = MousePosition
            ' The first click selects. Ctrl-click on a selected item deselects it. A plain click
            ' on a selected item leaves it selected.
            If (Not Me.Selected) Then
                Me.SetSelected()
            ElseIf My.Computer.Keyboard.CtrlKeyDown Then
                Me.SetDeselected()
            End If
            ' Need to move all the other elements in the tilegroup
            If RoutingPanel.Visible Then
                RaiseEvent ItemMouseDown()
            End If
        End If

    End Sub


    Private Sub infopanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RoutingPanel.MouseMove, BigPanel.MouseMove, TinyPanel.MouseMove
        ' A grouped amp (Groups(1) non-empty) is never dragged on its own and never marks the file
        ' dirty here.
        If e.Button = Windows.Forms.MouseButtons.Left And myAmp.Groups(1) = "" Then
            GlobalFunctions.SetDirty.Invoke()
            dragging = True
            ' MousePosition is in screen coordinates, so the delta is not thrown off by this
            ' control moving under the cursor. Going from (100,50) to (104,47) gives (4,-3).
            Dim mousePosn2 As Point = MousePosition - mousePosn1
            ' Resetting the anchor makes each ItemMoving carry only the step since the last move,
            ' not the total drag.
            mousePosn1 = MousePosition
            ' Need to move all the other elements in the tilegroup
            RaiseEvent ItemMoving(mousePosn2)
        End If
    End Sub

    Private Sub infopanel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RoutingPanel.MouseUp, BigPanel.MouseUp, TinyPanel.MouseUp
        ' Only update the file if an actual drag
        ' Need to move all the other elements in the tilegroup
        If dragging Then
            dragging = False
            If RoutingPanel.Visible Then
                RaiseEvent ItemMoved()
            End If
        End If
    End Sub

    ''' <summary>
    ''' This raises ItemMoved on every mouse entry while the routing panel shows, even without a
    ''' drag.
    ''' </summary>
    Private Sub infopanel_txrxMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoutingPanel.MouseEnter
        If RoutingPanel.Visible Then
            RaiseEvent ItemMoved()
        End If
    End Sub

    Private Sub infopanel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RoutingPanel.Click, TinyPanel.Click
    End Sub

    ''' <summary>
    ''' FormLocation is kept in scrolled-content coordinates. AutoScrollPosition is negative when
    ''' scrolled, so location (50,20) with the view scrolled 100 down gives (0,-100) and stores
    ''' (50,120).
    ''' </summary>
    Private Sub Location_Changed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        If Not Me.Parent Is Nothing Then
            Dim myScrollPos As Point = CType(Me.Parent, ScrollableControl).AutoScrollPosition
            Me.myAmp.FormLocation = Me.Location - myScrollPos
        Else
            Me.myAmp.FormLocation = Me.Location
        End If
    End Sub

    Private Sub smallInfoPanel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RoutingPanel.DoubleClick, TinyPanel.DoubleClick
        ' Double-click is ignored while the amp is saving to the DSP.
        If myAmp.SavingToDSP Then

        Else
            Me.SetForBig()
            CType(Me.Parent, ScrollableControl).AutoScroll = True
            CType(Me.Parent, ScrollableControl).ScrollControlIntoView(Me)
            Dim theCeiling As IGroup = Me.myAmp.Parent
            ' Walks up to the root group, whose Parent is Nothing. Each ancestor is looked up by
            ' name in this control's own parent, so ancestor groups must be siblings of this
            ' control there.
            While Not theCeiling.Parent Is Nothing
                Dim aItem As Group = CType(Me.Parent.Controls(theCeiling.Name), Group)
                If aItem.GroupOpen Then
                    aItem.ShiftKids()
                End If
                theCeiling = theCeiling.Parent
            End While

        End If
    End Sub
#End Region

#Region "UI Mode Methods"
    Public Overrides Sub SetDesignerMode()
        ' An amp with a password stays in operator mode in designer mode. The tiny panel's context
        ' menu is then left as it was.
        If Me.myAmp.Password = "" Then
            TinyPanel.SetDesignerMode()
            TinyPanel.ContextMenuStrip = TinyPanelContextMenuStrip
            RoutingPanel.SetDesignerMode()
            BigPanel.SetDesignerMode()
        Else
            TinyPanel.SetOperatorMode()
            RoutingPanel.SetOperatorMode()
            BigPanel.SetOperatorMode()
        End If
    End Sub
    Public Overrides Sub SetOperatorMode()
        TinyPanel.SetOperatorMode()
        TinyPanel.ContextMenuStrip = Nothing
        RoutingPanel.SetOperatorMode()
        BigPanel.SetOperatorMode()
    End Sub
    Public Overrides Sub SetSupervisorMode()
        TinyPanel.SetSupervisorMode()
        TinyPanel.ContextMenuStrip = Nothing
        RoutingPanel.SetSupervisorMode()
        BigPanel.SetSupervisorMode()
    End Sub
    Public Overrides Sub ViewModeChanged(ByVal ModeName As String)

        ' Unknown mode names change nothing. openingTab is 0 for Connect and 1 for Control. For
        ' Monitor it is 3 on an IIconyx and 2 otherwise.
        Select Case ModeName
            Case "Connect"
                BigPanel.Visible = False
                RoutingPanel.Location = New Point(0, 0)
                RoutingPanel.NameLabel.Text = Me.myAmp.Name
                Me.Size = RoutingPanel.Size
                TinyPanel.Visible = False
                RoutingPanel.Visible = True
                Me.Visible = True
                openingTab = 0

            Case "Control", "Monitor"
                If Me.AmTiny Then
                    SetForTiny()
                Else
                    SetForSmall()
                End If
                RoutingPanel.Visible = False
                If ModeName = "Control" Then
                    openingTab = 1
                ElseIf ModeName = "Monitor" Then
                    If TypeOf Me.myAmp Is IIconyx Then
                        openingTab = 3
                    Else
                        openingTab = 2
                    End If
                End If
        End Select

    End Sub
#End Region

#Region "Context Menu Methods"
    Private Sub MultiSelectContextMenuStrip_GroupItemsClicked() Handles multiSelectContextMenuStrip.GroupItemsClicked
        RaiseEvent GroupItems()
    End Sub
    Private Sub MultiSelectContextMenuStrip_DeleteItemsClicked() Handles multiSelectContextMenuStrip.DeleteItemsClicked
        RaiseEvent DeleteItems()
    End Sub
    Private Sub TinyPanelContextMenuStrip_DeleteClicked() Handles RoutingPanel.DeleteClicked, TinyPanelContextMenuStrip.DeleteClicked
        RaiseEvent DeleteItem(Me)
    End Sub
    Private Sub TinyPanelContextMenuStrip_PasteSelectClicked() Handles multiSelectContextMenuStrip.PasteSelectClicked, RoutingPanel.PasteClicked, TinyPanelContextMenuStrip.PasteSelectClicked
        RaiseEvent PasteItem()
    End Sub
    Private Sub TinyPanelContextMenuStrip_CopyClicked() Handles RoutingPanel.CopyClicked, TinyPanelContextMenuStrip.CopyClicked
        ' LOAD the item to the clipboard.
        RaiseEvent CopyItem()
    End Sub
    Private Sub TinyPanelContextMenuStrip_WinkClicked() Handles TinyPanelContextMenuStrip.WinkClicked
        Me.myAmp.SendWink()
    End Sub
    Private Sub TestToneTimerFinished() Handles myAmp.TestToneFinished
        BigPanel.TestTone.BackgroundImage = My.Resources.Resources.wink_audio_off
    End Sub
    Private Sub TinyPanelContextMenuStrip_ControlInSysTuneClicked()
        RaiseEvent ControlInSysTune(Me, TinyPanelContextMenuStrip.ControlInSysTuneItem.Checked)
    End Sub
    Private Sub TinyPanelContextMenuStrip_ImportFromGFBClicked() Handles multiSelectContextMenuStrip.ImportGFBClicked, TinyPanelContextMenuStrip.ImportFromGFBClicked
        ' Import is refused for grouped amps. Export below has no such check.
        If myAmp.Groups(1) <> "" Then
            MsgBox("This Speaker is grouped. Please ungroup before importing from a GFB file.", MsgBoxStyle.MsgBoxSetForeground)
        Else
            Dim OFD As OpenFileDialog = New OpenFileDialog()
            OFD.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            OFD.Filter = "EASE Generic Filter Bank (*.xgfb)|*.xgfb|All files (*.*)|*.*"

            If (OFD.ShowDialog() = DialogResult.OK) Then
                myAmp.ImportFromGFB(OFD.FileName)
                SyncAmpControls()
            End If
        End If
    End Sub

    Private Sub TinyPanelContextMenuStrip_ExportToGFBClicked() Handles TinyPanelContextMenuStrip.ExportToGFBClicked
        Dim SFD As SaveFileDialog = New SaveFileDialog()
        SFD.InitialDirectory = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
        SFD.Filter = "EASE Generic Filter Bank (*.xgfb)|*.xgfb|All files (*.*)|*.*"
        SFD.DefaultExt = "xgfb"
        SFD.AddExtension = True

        If (SFD.ShowDialog() = DialogResult.OK) Then
            myAmp.ExportToGFB(SFD.FileName)
        End If

    End Sub
    Private Sub TinyPanelContextMenuStrip_UpdateClicked() Handles TinyPanelContextMenuStrip.UpdateClicked
        If Not myAmp Is Nothing Then
            RaiseEvent UpdateAmpDSP(myAmp)
        End If

    End Sub
    Private Sub UpdateMicroClicked() Handles TinyPanelContextMenuStrip.UpdateMicroClicked
        If Not myAmp Is Nothing Then
            RaiseEvent UpdateAmpMicro(myAmp)
        End If
    End Sub
#End Region

#Region "Big Panel Stuff"

    ''' <summary>
    ''' Resets the DSP, blocks this thread for two seconds, then marks the amp offline. It comes
    ''' back through the StartedUp handler.
    ''' </summary>
    Private Sub BigPanel_RestartButtonClicked() Handles BigPanel.RestartButtonClicked
        Me.Cursor = Cursors.WaitCursor
        myAmp.ResetDSP()
        Wait(2000)
        myAmp.Offline()
        ' Wait for restarted event
        ' New issue with 6325 in which it sends all MAC addresses back on restart. 

    End Sub
#End Region

#Region "Syncing Functions"
    Private Sub SyncingStart() Handles myAmp.SyncingValStart
        If Me.InvokeRequired Then
            Me.Invoke(New MethodInvoker(AddressOf SyncingStart))
        Else
            Me.Cursor = Cursors.WaitCursor
            Me.Enabled = False
            UpdateStatus(Color.Yellow, "SYNCING", "Syncing device values with PC")
        End If
    End Sub
    Private Sub SyncingEnd(ByVal SyncOK As Boolean) Handles myAmp.SyncingValEnd
        If Me.InvokeRequired Then
            Me.Invoke(New BooleanStatusChangedDelegate(AddressOf SyncingEnd), New Object() {SyncOK})
        Else
            If Not SyncOK Then
                MsgBox("There was an error during device sync. The values presented in the UI may not match what is currently on the device." & vbCrLf & vbCrLf & _
                       "Please try removing and re-adding this device to the project and/or restarting the device.")
            End If
            Me.Cursor = Cursors.Default
            Me.Enabled = True
            ' Lets the re-enabled control repaint and pending messages run before the controls are
            ' resynced; other handlers can run during this call.
            Application.DoEvents()
            SyncAmpControls()
            ' The status is only recomputed if it still reads "SYNCING", so a status set during
            ' the sync, such as a column error, is kept.
            If TinyPanel.StatLabel.Text = "SYNCING" Then
                If myAmp.IPConflict Then
                    UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
                ElseIf myAmp.MACAddress(0) <> "" Then
                    UpdateStatus(Color.Lime, "OK", "OK")
                Else
                    UpdateStatus(Color.Red, "Unassigned", "Unassigned")
                End If
            End If
            Me.Cursor = Cursors.Default
            ' Turn on monitoring among other devices that do a startup push
            RaiseEvent ItemPowerClicked(Me)
        End If
    End Sub
    ''' <summary>
    ''' A zero or negative timeout returns at once. Otherwise this blocks the calling thread for up
    ''' to theTimeOut milliseconds or until the handle is set.
    ''' </summary>
    Private Sub Wait(ByVal theTimeOut As Integer)
        If theTimeOut > 0 Then
            _waitHandle.WaitOne(theTimeOut, False)
        End If
    End Sub
#End Region

#Region "Context Menu Methods"
    Public Overrides Sub SetContextMenuStrip(ByVal MultiSelect As Boolean, Optional ByVal CanGroup As Boolean = True)
        If MultiSelect Then
            RoutingPanel.ContextMenuStrip = multiSelectContextMenuStrip
            TinyPanel.ContextMenuStrip = multiSelectContextMenuStrip
            ' The single-select branch leaves GroupItems enabled or disabled as last set here.
            multiSelectContextMenuStrip.GroupItems.Enabled = CanGroup
        Else
            RoutingPanel.ContextMenuStrip = RoutingPanel.RoutingContextMenuStrip
            TinyPanel.ContextMenuStrip = TinyPanelContextMenuStrip
        End If
    End Sub
#End Region

    Private Sub IC_ColumnCommProblem(ByVal col As Byte)
        If Me.InvokeRequired Then
            Me.Invoke(New ColumnChangedDelegate(AddressOf IC_ColumnCommProblem), New Object() {col})
        Else
            If BigPanel.TabSuperviseIC Is BigPanel.MainTabs.SelectedTab Then
                ' col is zero-based but the panel and label names are one-based, so col 0 looks up
                ' "ICStatusPanel1" and "IC1ErrorLabel". The labels are only touched while the IC
                ' supervise tab is selected.
                Dim ECLabel As AntiAliasLabel = CType(BigPanel._SupervisePanelIC.Controls("ICStatusPanel" & CStr(col + 1)).Controls("IC" & CStr(col + 1) & "ErrorLabel"), AntiAliasLabel)
                ECLabel.Visible = True
                Dim TLabel As AntiAliasLabel = CType(BigPanel._SupervisePanelIC.Controls("ICStatusPanel" & CStr(col + 1)).Controls("ICTemperature" & CStr(col + 1)), AntiAliasLabel)
                TLabel.Text = "--"
            End If
            UpdateStatus(Color.Orange, "COLUMN ERR", "problems communicating with column " & col.ToString & ".")
            ' The message shows the zero-based col as received.
            LogAndNotify("columnerr", "Amp '" & Name & "' (" & myAmp.MACAddress(0) & ") is having problems communicating with column " & col & " via PASSBridge.")
        End If
    End Sub
    Private Sub IC_ColumnCommOK(ByVal col As Byte)
        If Me.InvokeRequired Then
            Me.Invoke(New ColumnChangedDelegate(AddressOf IC_ColumnCommOK), New Object() {col})
        Else
            If BigPanel.TabSuperviseIC Is BigPanel.MainTabs.SelectedTab Then
                Dim Problem As Label = CType(BigPanel._SupervisePanelIC.Controls("ICStatusPanel" & CStr(col + 1)).Controls("IC" & CStr(col + 1) & "ErrorLabel"), Label)
                Problem.Visible = False
            End If
            ' While syncing, the status is left for SyncingEnd to set. Limiter states take
            ' priority over IP conflict and OK.
            If Not myAmp.Syncing Then
                If myAmp.LFLimiterState = IAmp.LimiterState.ManualLimit Then
                    HardLimitLF()
                ElseIf myAmp.LFLimiterState = IAmp.LimiterState.AutoLimit Then
                    SoftLimitLF()
                ElseIf myAmp.IPConflict Then
                    UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & myAmp.IPAddress)
                ElseIf Not myAmp.MACAddress(0) = "" Then
                    UpdateStatus(Color.Lime, "OK", "OK")
                Else
                    UpdateStatus(Color.Red, "Unassigned", "Unassigned")
                End If
            End If
            LogAndNotify("columnok", "Amp '" & Name & "' (" & myAmp.MACAddress(0) & ") has restored communicating with column " & col & " via PASSBridge.")
        End If
    End Sub

    Private Sub ICResetOccurred(ByVal Cause As RCData.IIconyx.ResetCause)
        Dim TheMessage As String = "Amp '" & Name & "' (" & myAmp.MACAddress(0) & ") had a reset! " & _
                              "Reason: "

        ' Causes not listed here leave the message ending in "Reason: ".
        Select Case Cause
            Case IIconyx.ResetCause.PowerReset
                TheMessage += "Power Reset."
            Case IIconyx.ResetCause.MissingClock
                TheMessage += "Missing Clock."
            Case IIconyx.ResetCause.WatchdogTimeout
                TheMessage += "Watchdog Timeout."
            Case IIconyx.ResetCause.SoftwareReset
                TheMessage += "Software Reset."
            Case IIconyx.ResetCause.ComparatorReset
                TheMessage += "Comparator Reset."
            Case IIconyx.ResetCause.ConvertStartReset
                TheMessage += "Convert Start Reset."
        End Select

        GlobalFunctions.Log(TheMessage)

    End Sub

End Class

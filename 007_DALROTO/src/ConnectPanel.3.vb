' Lets the user route signals between the amplifier's two inputs and two outputs and the channels
' of two transceivers, and loads that routing and the bundle settings from an amplifier model. A
' routing takes two clicks, in either order. One click puts a channel or an input/output into a
' pending state. The second click, on the other side, links the pair in CNIOCanvas.Connections, or
' unlinks it if the pair was already linked, and then reports the result through an event in which
' number 0 means unlinked. Colors carry the state: Silver marks a pending channel, Blue and Green
' mark linked receive and transmit channels, White marks unlinked ones, IndianRed and
' MediumSeaGreen mark a pending input or output, and Tomato and PaleGreen mark an idle one.
' SyncToAmp fills the panel, partly through SyncCalrilixIO, which sets controls while they lack
' focus so the change handlers raise nothing back.
Partial Public Class ConnectPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Handles a click on any of the sixteen receive-channel labels named
    ''' CNRx&lt;transceiver&gt;Ch&lt;channel&gt;. A click on the Silver (pending) channel cancels
    ''' it. Otherwise the clicked channel becomes the pending one, and if an input is already
    ''' pending the two are linked or unlinked at once. If no input is pending, the channel stays
    ''' Silver until CNIn_Click finds it.
    ''' </summary>
    Private Sub CNRxCh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNRx1Ch1.Click, CNRx1Ch2.Click, CNRx1Ch3.Click, _
        CNRx1Ch4.Click, CNRx1Ch5.Click, CNRx1Ch6.Click, CNRx1Ch7.Click, CNRx1Ch8.Click, CNRx2Ch1.Click, CNRx2Ch2.Click, CNRx2Ch3.Click, _
        CNRx2Ch4.Click, CNRx2Ch5.Click, CNRx2Ch7.Click, CNRx2Ch8.Click, CNRx2Ch6.Click
        Dim IOCntrl As Control = CType(sender, Control)
        ' Cancelling restores the resting color from the canvas: Blue when the channel still has a
        ' link, White when it has none.
        If IOCntrl.BackColor = Color.Silver Then
            If CNIOCanvas.HasConnectionWithTx(IOCntrl) Then
                IOCntrl.BackColor = Color.Blue
            Else
                IOCntrl.BackColor = Color.White
            End If
        Else
            Dim NumOfXceiv As Integer
            Dim NumOfChan As Integer
            ' Any other pending receive channel goes back to its resting color first, so a click
            ' here leaves at most one receive channel Silver; CNIn_Click depends on this when it
            ' scans for the Silver one.
            For NumOfXceiv = 1 To 2
                For NumOfChan = 1 To 8
                    IOCntrl = CNRoutingPanel.Controls("CNRx" & CStr(NumOfXceiv) & "Ch" & CStr(NumOfChan))
                    If IOCntrl.BackColor = Color.Silver Then
                        If CNIOCanvas.HasConnectionWithTx(IOCntrl) Then
                            IOCntrl.BackColor = Color.Blue
                        Else
                            IOCntrl.BackColor = Color.White
                        End If
                    End If
                Next NumOfChan
            Next NumOfXceiv
            IOCntrl = CType(sender, Control)
            IOCntrl.BackColor = Color.Silver
            ' The digits are read by position, so names must keep one-digit numbers: "CNRx2Ch7"
            ' gives transceiver 2 from index 4 and channel 7 from index 7.
            NumOfXceiv = Integer.Parse(IOCntrl.Name.Substring(4, 1))
            NumOfChan = Integer.Parse(IOCntrl.Name.Substring(7, 1))
            ' Only the first pending input is used, CNIn1 before CNIn2; Exit For stops after it.
            For Each Input As AntiAliasLabel In New AntiAliasLabel() {CNIn1, CNIn2}
                If Input.BackColor = Color.IndianRed Then
                    ' "CNIn2".Substring(4) gives input 2.
                    Dim NumOfInput As Integer = Integer.Parse(Input.Name.Substring(4))
                    CNIOCanvas.ChangeTxBackByRx(Input, Color.White)
                    ' Clicking the channel already linked to this input removes that link, and the
                    ' event then reports input 0 to mean the channel is unlinked.
                    If CNIOCanvas.HasConnection(IOCntrl, Input) Then
                        CNIOCanvas.RemoveByRx(Input)
                        NumOfInput = 0
                    Else
                        ' A new link first drops the input's old link and the channel's old link,
                        ' so each input has one source channel and each channel feeds one input.
                        ' This matches SyncCalrilixIO, which reads only the first assignment of
                        ' each input.
                        CNIOCanvas.RemoveByRx(Input)
                        CNIOCanvas.RemoveByTx(IOCntrl)
                        CNIOCanvas.Connections.Add(New CNIOConnection(IOCntrl, Input))
                        IOCntrl.BackColor = Color.Blue
                    End If
                    ' The input leaves the pending state whether it was linked or unlinked, so the
                    ' next change needs two fresh clicks.
                    Input.BackColor = Color.Tomato
                    CNRoutingPanel.Refresh()
                    RaiseEvent NewCNIOConnectionRx(NumOfInput, NumOfXceiv, NumOfChan)
                    Exit For
                End If
            Next Input
        End If
    End Sub

    ''' <summary>
    ''' Uses the same two-click scheme for the four transmit-channel labels
    ''' CNTx&lt;transceiver&gt;Ch&lt;channel&gt;. Green is the linked color here, and the partner is
    ''' an output that shows MediumSeaGreen while pending.
    ''' </summary>
    Private Sub CNTxCh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNTx1Ch1.Click, _
    CNTx1Ch2.Click, CNTx2Ch1.Click, CNTx2Ch2.Click
        Dim IOCntrl As Control = CType(sender, Control)
        If IOCntrl.BackColor = Color.Silver Then
            If CNIOCanvas.HasConnectionWithRx(IOCntrl) Then
                IOCntrl.BackColor = Color.Green
            Else
                IOCntrl.BackColor = Color.White
            End If
        Else
            Dim NumOfXceiv As Integer
            Dim NumOfChan As Integer
            For NumOfXceiv = 1 To 2
                For NumOfChan = 1 To 2
                    IOCntrl = CNRoutingPanel.Controls("CNTx" & CStr(NumOfXceiv) & "Ch" & CStr(NumOfChan))
                    If IOCntrl.BackColor = Color.Silver Then
                        If CNIOCanvas.HasConnectionWithRx(IOCntrl) Then
                            IOCntrl.BackColor = Color.Green
                        Else
                            IOCntrl.BackColor = Color.White
                        End If
                    End If
                Next NumOfChan
            Next NumOfXceiv
            IOCntrl = CType(sender, Control)
            IOCntrl.BackColor = Color.Silver
            ' "CNTx1Ch2" gives transceiver 1 from index 4 and channel 2 from index 7.
            NumOfXceiv = Integer.Parse(IOCntrl.Name.Substring(4, 1))
            NumOfChan = Integer.Parse(IOCntrl.Name.Substring(7, 1))
            For Each Output As AntiAliasLabel In New AntiAliasLabel() {CNOut1, CNOut2}
                If Output.BackColor = Color.MediumSeaGreen Then
                    ' "CNOut2".Substring(5) gives output 2.
                    Dim NumOfOutput As Integer = Integer.Parse(Output.Name.Substring(5))
                    CNIOCanvas.ChangeTxBackByRx(Output, Color.White)
                    ' Unlinking sets the channel White here directly and reports output 0.
                    If CNIOCanvas.HasConnection(Output, IOCntrl) Then
                        CNIOCanvas.RemoveByRx(IOCntrl)
                        IOCntrl.BackColor = Color.White
                        NumOfOutput = 0
                    Else
                        ' Only the transmit channel's old link is dropped, not the output's, so
                        ' one output may feed several transmit channels. SyncCalrilixIO builds the
                        ' same shape from every assignment of an output.
                        CNIOCanvas.RemoveByRx(IOCntrl)
                        CNIOCanvas.Connections.Add(New CNIOConnection(Output, IOCntrl))
                        IOCntrl.BackColor = Color.Green
                    End If
                    Output.BackColor = Color.PaleGreen
                    CNRoutingPanel.Refresh()
                    RaiseEvent NewCNIOConnectionTx(NumOfOutput, NumOfXceiv, NumOfChan)
                    ' Only the first pending output, CNOut1 before CNOut2, takes part.
                    Exit For
                End If
            Next Output
        End If
    End Sub

    ''' <summary>
    ''' Toggles an input between pending (IndianRed) and idle (Tomato). When the input becomes
    ''' pending, it completes a link with a waiting Silver receive channel, using the same
    ''' link/unlink rules as CNRxCh_Click; if no channel is waiting, the input stays pending for the
    ''' next channel click.
    ''' </summary>
    Private Sub CNIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNIn1.Click, CNIn2.Click
        Dim chkdInput As Control = CType(sender, Control)
        If chkdInput.BackColor = Color.IndianRed Then
            chkdInput.BackColor = Color.Tomato
        Else
            chkdInput.BackColor = Color.IndianRed
            Dim NumOfXceiv As Integer
            Dim NumOfChan As Integer
            Dim IOCntrl As Control
            For NumOfXceiv = 1 To 2
                For NumOfChan = 1 To 8
                    IOCntrl = CNRoutingPanel.Controls("CNRx" & CStr(NumOfXceiv) & "Ch" & CStr(NumOfChan))
                    If IOCntrl.BackColor = Color.Silver Then
                        ' "CNIn1".Substring(4, 1) gives input 1.
                        Dim NumOfInput As Integer = Integer.Parse(chkdInput.Name.Substring(4, 1))
                        CNIOCanvas.ChangeTxBackByRx(chkdInput, Color.White)
                        If CNIOCanvas.HasConnection(IOCntrl, chkdInput) Then
                            CNIOCanvas.RemoveByRx(chkdInput)
                            NumOfInput = 0
                        Else
                            CNIOCanvas.RemoveByRx(chkdInput)
                            CNIOCanvas.RemoveByTx(IOCntrl)
                            CNIOCanvas.Connections.Add(New CNIOConnection(IOCntrl, chkdInput))
                            IOCntrl.BackColor = Color.Blue
                        End If
                        chkdInput.BackColor = Color.Tomato
                        CNRoutingPanel.Refresh()
                        RaiseEvent NewCNIOConnectionRx(NumOfInput, NumOfXceiv, NumOfChan)
                    End If
                Next NumOfChan
            Next NumOfXceiv
        End If
    End Sub

    ''' <summary>
    ''' Toggles an output between pending (MediumSeaGreen) and idle (PaleGreen). When it becomes
    ''' pending, it links or unlinks a waiting Silver transmit channel under the rules of
    ''' CNTxCh_Click.
    ''' </summary>
    Private Sub CNOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNOut1.Click, CNOut2.Click
        Dim chkdOutput As Control = CType(sender, Control)
        If chkdOutput.BackColor = Color.MediumSeaGreen Then
            chkdOutput.BackColor = Color.PaleGreen
        Else
            chkdOutput.BackColor = Color.MediumSeaGreen
            Dim NumOfXceiv As Integer
            Dim NumOfChan As Integer
            Dim IOCntrl As Control
            For NumOfXceiv = 1 To 2
                For NumOfChan = 1 To 2
                    IOCntrl = CNRoutingPanel.Controls("CNTx" & CStr(NumOfXceiv) & "Ch" & CStr(NumOfChan))
                    If IOCntrl.BackColor = Color.Silver Then
                        ' Stripping the prefix gives the same number as Substring(5) in
                        ' CNTxCh_Click: "CNOut2" gives 2.
                        Dim NumOfOutput As Integer = Integer.Parse(chkdOutput.Name.Replace("CNOut", ""))
                        If CNIOCanvas.HasConnection(chkdOutput, IOCntrl) Then
                            CNIOCanvas.RemoveByRx(IOCntrl)
                            IOCntrl.BackColor = Color.White
                            NumOfOutput = 0
                        Else
                            CNIOCanvas.RemoveByRx(IOCntrl)
                            CNIOCanvas.Connections.Add(New CNIOConnection(chkdOutput, IOCntrl))
                            IOCntrl.BackColor = Color.Green
                        End If
                        chkdOutput.BackColor = Color.PaleGreen
                        CNRoutingPanel.Refresh()
                        RaiseEvent NewCNIOConnectionTx(NumOfOutput, NumOfXceiv, NumOfChan)
                    End If
                Next NumOfChan
            Next NumOfXceiv
        End If
    End Sub

    ''' <summary>
    ''' Reports a user change to a receive bundle number. The bundle index comes from the name, so
    ''' "CNRx2Bundle" gives 2 from index 4.
    ''' </summary>
    Private Sub CNRxBundle_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNRx1Bundle.ValueChanged, CNRx2Bundle.ValueChanged
        Dim BundleBox As System.Windows.Forms.NumericUpDown = CType(sender, System.Windows.Forms.NumericUpDown)
        Dim BundleIdx As Integer = Integer.Parse(BundleBox.Name.Substring(4, 1))
        ' Only user edits are reported. Values set while the box lacks focus, as in
        ' SyncCalrilixIO, raise nothing.
        If BundleBox.Focused Then RaiseEvent CNRxBundleChanged(BundleIdx, CInt(BundleBox.Value))
    End Sub

    Private Sub CNTxBundle_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNTx1Bundle.ValueChanged, _
    CNTx2Bundle.ValueChanged
        Dim BundleBox As System.Windows.Forms.NumericUpDown = CType(sender, System.Windows.Forms.NumericUpDown)
        Dim BundleIdx As Integer = Integer.Parse(BundleBox.Name.Substring(4, 1))
        ' The same focus guard keeps values written by SyncCalrilixIO from being reported.
        If BundleBox.Focused Then RaiseEvent CNTxBundleChanged(BundleIdx, CInt(BundleBox.Value))
    End Sub

    ''' <summary>
    ''' Names follow CNTx&lt;bundle&gt;BR&lt;stream&gt;, so "CNTx2BR1" gives bundle 2 and stream 1.
    ''' The shown text 16, 20 or 24 maps to a BitResolution; any other text raises nothing, and
    ''' unfocused changes from SyncCalrilixIO are silent.
    ''' </summary>
    Private Sub CNTxBR_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CNTx1BR2.SelectedItemChanged, CNTx1BR1.SelectedItemChanged, _
    CNTx2BR2.SelectedItemChanged, CNTx2BR1.SelectedItemChanged
        Dim BundleBox As DomainUpDown = CType(sender, DomainUpDown)
        Dim StreamIdx As Integer
        Dim BundleIdx As Integer = Integer.Parse(BundleBox.Name.Substring(4, 1))
        StreamIdx = Integer.Parse(BundleBox.Name.Substring(7, 1))
        If BundleBox.Focused Then
            Select Case BundleBox.SelectedItem.ToString
                Case "16" : RaiseEvent CNTxBRChanged(BundleIdx, StreamIdx, RCData.IBundles.BitResolution.Sxty)
                Case "20" : RaiseEvent CNTxBRChanged(BundleIdx, StreamIdx, RCData.IBundles.BitResolution.Twty)
                Case "24" : RaiseEvent CNTxBRChanged(BundleIdx, StreamIdx, RCData.IBundles.BitResolution.TwtyFour)
            End Select
        End If
    End Sub

    Private Sub InputCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles InputCheck.CheckedChanged
        ' The group warning appears only when the user checks the box and the preference has not
        ' turned it off; programmatic changes and unchecking skip it.
        If InputCheck.Focused And InputCheck.Checked And Not GlobalFunctions.MainPreferences.GroupWarnDisabled Then
            If GlobalFunctions.GroupWarning.ShowDialog() = Windows.Forms.DialogResult.No Then
                ' Setting Checked to False re-enters this handler, which disables PanelMain and,
                ' if the box still has focus, raises InputCheck_Changed(False). Exit Sub then
                ' keeps this outer call from doing both a second time.
                InputCheck.Checked = False
                Exit Sub
            End If
        End If
        ' The input panel is usable only while the box is both checked and enabled.
        PanelMain.Enabled = InputCheck.Checked And InputCheck.Enabled
        If InputCheck.Focused Then RaiseEvent InputCheck_Changed(InputCheck.Checked)
    End Sub
    ''' <summary>
    ''' Applies the same confirm-then-enable logic to DuckerCheck and PanelPriority, including the
    ''' re-entry when the dialog answer clears the box.
    ''' </summary>
    Private Sub DuckerCheck_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DuckerCheck.CheckedChanged
        If DuckerCheck.Focused And DuckerCheck.Checked And Not GlobalFunctions.MainPreferences.GroupWarnDisabled Then
            If GlobalFunctions.GroupWarning.ShowDialog() = Windows.Forms.DialogResult.No Then
                DuckerCheck.Checked = False
                Exit Sub
            End If
        End If
        PanelPriority.Enabled = DuckerCheck.Checked And DuckerCheck.Enabled
        If DuckerCheck.Focused Then RaiseEvent DuckerCheck_Changed(DuckerCheck.Checked)
    End Sub

#Region "Sync amp functions"

    ''' <summary>
    ''' Loads the panel from an amplifier in a fixed order: look, channel setup, I/O, the routing
    ''' and bundles, then model-dependent visibility and enabling. The last two lines AND the
    ''' amplifier's attribute flags onto whatever Enabled state the panels already have, so they can
    ''' switch a panel off but never on.
    ''' </summary>
    Public Sub SyncToAmp(ByVal amp As RCData.IAmp)
        ' Amplifiers inside a CICArray get the whole control disabled; nothing in this method
        ' turns it back on.
        If amp.Parent IsNot Nothing AndAlso TypeOf amp.Parent Is RCData.CICArray Then
            Me.Enabled = False
        End If
        ChangeLookForAmp()
        SetUpChannels(amp)
        SyncIO(amp)
        SyncCalrilixIO(amp)
        ' Outside engineering mode, a model without "IC" whose DSP version is below 1.4, read
        ' after dropping its first character, loses the priority panel and ducking label. For
        ' example, text that leaves "1.3" hides them, and "1.4" keeps them.
        If Not GlobalFunctions.Engineering And Not amp.AmpModel.Contains("IC") And GlobalFunctions.ParseDouble(amp.DSPversion.Remove(0, 1)) < 1.4 Then
            PanelPriority.Visible = False
            DuckingLabel.Visible = False
            InputTitleLabel.Text = "ASSIGN AMPLIFIER INPUT"
        End If
        If TypeOf amp Is RCData.IIconyx Then
            Dim uCversion As Double = 0
            If Not amp.MicroCversion Is Nothing And amp.MicroCversion <> "" Then
                uCversion = GlobalFunctions.ParseDouble(amp.MicroCversion.Substring(1, 4))
            End If
            ' Sample rates above 48000, such as 96000, disable all four AES radio buttons for both
            ' main and priority.
            If amp.SampleRate > 48000 Then
                RadioMainAES1.Enabled = False
                RadioMainAES2.Enabled = False
                RadioPriorityAES1.Enabled = False
                RadioPriorityAES2.Enabled = False
            End If
        End If
        PanelMain.Enabled = PanelMain.Enabled And amp.isAttributeEnabled("Input")
        PanelPriority.Enabled = PanelPriority.Enabled And amp.isAttributeEnabled("Ducker")
    End Sub

    ''' <summary>
    ''' Hides both group check boxes, which leaves the panels at whatever Enabled state they already
    ''' have.
    ''' </summary>
    Private Sub ChangeLookForAmp()
        InputCheck.Visible = False
        DuckerCheck.Visible = False
    End Sub

    ''' <summary>
    ''' Rebuilds the routing view from the amplifier: bundle numbers, the connection list, channel
    ''' colors and transmit bit resolutions. The connection list is cleared and refilled, but only
    ''' linked channels are colored here.
    ''' </summary>
    Private Sub SyncCalrilixIO(ByVal amp As RCData.IAmp)
        Try
            ' SuspendLayout is paired with ResumeLayout on both the normal path and the Catch
            ' path.
            Me.SuspendLayout()
            CNRx1Bundle.Value = amp.RxBundles.BundleNum(1)
            CNRx2Bundle.Value = amp.RxBundles.BundleNum(2)
            CNTx1Bundle.Value = amp.TxBundles.BundleNum(1)
            CNTx2Bundle.Value = amp.TxBundles.BundleNum(2)
            CNIOCanvas.Connections.Clear()
            Dim Xceiv, Chanl As Integer
            For InpIdx As Integer = 1 To 2
                ' Only the first assignment of each input is shown. For example, if input 1 is
                ' assigned transceiver 2, channel 5, then CNRx2Ch5 turns Blue and is linked to
                ' CNIn1.
                If amp.RxBundles.IOAssignments(InpIdx).Count > 0 Then
                    Xceiv = amp.RxBundles.IOAssignments(InpIdx).Item(0).Transceiver
                    Chanl = amp.RxBundles.IOAssignments(InpIdx).Item(0).Channel
                    ' Assignments with a transceiver outside 1 to 4, a channel outside 1 to 8,
                    ' or no matching control on the panel are skipped.
                    If Xceiv > 0 And Xceiv <= 4 And (Chanl > 0 And Chanl <= 8) AndAlso CNRoutingPanel.Controls("CNRx" & Xceiv & "Ch" & Chanl) IsNot Nothing Then
                        CNRoutingPanel.Controls("CNRx" & Xceiv & "Ch" & Chanl).BackColor = Color.Blue
                        CNIOCanvas.Connections.Add(New CNIOConnection(CNRoutingPanel.Controls("CNRx" & Xceiv & "Ch" & Chanl), _
                                                    CNRoutingPanel.Controls("CNIn" & InpIdx.ToString)))
                    End If
                End If
            Next InpIdx
            For OutpIdx As Integer = 1 To 2
                ' Every assignment of an output becomes its own link, so one output can light
                ' several transmit channels Green.
                For Each lgi As RCData.IBundles.Assignment In amp.TxBundles.IOAssignments(OutpIdx)
                    Xceiv = lgi.Transceiver
                    Chanl = lgi.Channel
                    If Xceiv > 0 And Xceiv <= 4 And (Chanl > 0 And Chanl <= 8) AndAlso CNRoutingPanel.Controls("CNTx" & Xceiv & "Ch" & Chanl) IsNot Nothing Then
                        CNRoutingPanel.Controls("CNTx" & Xceiv & "Ch" & Chanl).BackColor = Color.Green
                        CNIOCanvas.Connections.Add(New CNIOConnection(CNRoutingPanel.Controls("CNOut" & OutpIdx.ToString), _
                                                    CNRoutingPanel.Controls("CNTx" & Xceiv & "Ch" & Chanl)))
                    End If
                Next lgi
            Next OutpIdx
            ' Each of the four resolution boxes is set from its (bundle, stream) pair; a value
            ' outside the three cases leaves that box's selection unchanged.
            Select Case amp.TxBundles.GetResolution(1, 1)
                Case RCData.IBundles.BitResolution.Sxty : CNTx1BR1.SelectedItem = "16"
                Case RCData.IBundles.BitResolution.Twty : CNTx1BR1.SelectedItem = "20"
                Case RCData.IBundles.BitResolution.TwtyFour : CNTx1BR1.SelectedItem = "24"
            End Select
            Select Case amp.TxBundles.GetResolution(1, 2)
                Case RCData.IBundles.BitResolution.Sxty : CNTx1BR2.SelectedItem = "16"
                Case RCData.IBundles.BitResolution.Twty : CNTx1BR2.SelectedItem = "20"
                Case RCData.IBundles.BitResolution.TwtyFour : CNTx1BR2.SelectedItem = "24"
            End Select
            Select Case amp.TxBundles.GetResolution(2, 1)
                Case RCData.IBundles.BitResolution.Sxty : CNTx2BR1.SelectedItem = "16"
                Case RCData.IBundles.BitResolution.Twty : CNTx2BR1.SelectedItem = "20"
                Case RCData.IBundles.BitResolution.TwtyFour : CNTx2BR1.SelectedItem = "24"
            End Select
            Select Case amp.TxBundles.GetResolution(2, 2)
                Case RCData.IBundles.BitResolution.Sxty : CNTx2BR2.SelectedItem = "16"
                Case RCData.IBundles.BitResolution.Twty : CNTx2BR2.SelectedItem = "20"
                Case RCData.IBundles.BitResolution.TwtyFour : CNTx2BR2.SelectedItem = "24"
            End Select
            Me.ResumeLayout()
        Catch ex As Exception
            Me.ResumeLayout()
        End Try
    End Sub

#End Region

End Class

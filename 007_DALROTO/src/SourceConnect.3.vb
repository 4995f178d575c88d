' Keeps a routing-matrix view in step with an amp and turns user edits on it into events.
' SyncToAmp writes the amp's bundle numbers, Rx and Tx channel links and Tx bit resolutions into
' the controls, and rebuilds the links drawn on the two canvases. The click handlers use a
' two-step pairing: one side is picked first (a Silver channel, or an IndianRed input or
' MediumSeaGreen output label), and the other side completes or toggles the link, so back color is
' the only selection state. The edit handlers raise events only while their control has focus, so
' values written by SyncToAmp are not sent back out.
Imports RCData
Partial Public Class SourceConnect
    Inherits System.Windows.Forms.UserControl

#Region "Amp Updates"

    ''' <summary>
    ''' Works in three steps: bundle numbers, then the link canvases, then resolutions. Setting
    ''' Value and SelectedItem here fires the ValueChanged and SelectedItemChanged handlers below,
    ''' which raise nothing unless that control has focus.
    ''' </summary>
    Public Sub SyncToAmp(ByVal amp As IAmp)
        Try
            ' Layout stays suspended across many color and collection changes; both the normal
            ' path and the catch call ResumeLayout, so an exception cannot leave the control
            ' suspended.
            SuspendLayout()
            CNRx1Bundle.Value = amp.RxBundles.BundleNum(1)
            CNRx2Bundle.Value = amp.RxBundles.BundleNum(2)
            CNRx3Bundle.Value = amp.RxBundles.BundleNum(3)
            CNRx4Bundle.Value = amp.RxBundles.BundleNum(4)
            CNTx1Bundle.Value = amp.TxBundles.BundleNum(1)
            CNTx2Bundle.Value = amp.TxBundles.BundleNum(2)
            CNTx3Bundle.Value = amp.TxBundles.BundleNum(3)
            CNTx4Bundle.Value = amp.TxBundles.BundleNum(4)

            ' Both canvases are cleared before the rebuild, so a repeated sync does not duplicate
            ' connections, and their linked channels go back to White, so a link the amp no longer
            ' has does not stay Blue or Green.
            For Each link As CNIOConnection In CNInCanvas.Connections
                link.Transmitter.BackColor = Color.White
            Next
            For Each link As CNIOConnection In CNOutCanvas.Connections
                link.Receiver.BackColor = Color.White
            Next
            CNInCanvas.Connections.Clear()
            CNOutCanvas.Connections.Clear()
            For RxNum As Integer = 1 To 8
                ' Only the first assignment of each Rx input is drawn, so one input shows at most
                ' one source channel.
                If amp.RxBundles.IOAssignments(RxNum).Count > 0 Then
                    Dim tempCN As Integer = amp.RxBundles.IOAssignments(RxNum).Item(0).Transceiver
                    Dim tempCh As Integer = amp.RxBundles.IOAssignments(RxNum).Item(0).Channel
                    ' Control names exist only for transceivers 1-4 and channels 1-8, and
                    ' Controls(name) returns Nothing for a missing name, so out-of-range
                    ' assignments are skipped rather than dereferenced.
                    If ((tempCN > 0) And (tempCN <= 4)) And ((tempCh > 0) And (tempCh <= 8)) Then
                        ' For example, Transceiver 2 and Channel 5 select "CNRx2Ch5".
                        RxRoutingPanel.Controls("CNRx" & tempCN & "Ch" & tempCh).BackColor = Color.Blue
                        CNInCanvas.Connections.Add(New CNIOConnection( _
                            RxRoutingPanel.Controls("CNRx" & tempCN & "Ch" & tempCh), _
                            RxRoutingPanel.Controls("CNIn" & RxNum.ToString)))
                    End If
                End If
            Next

            For TxNum As Integer = 1 To 8
                ' Unlike the Rx side, every assignment is drawn, so one output label can be linked
                ' to several Tx channels.
                For Each assign As IBundles.Assignment In amp.TxBundles.IOAssignments(TxNum)
                    Dim tempCN As Integer = assign.Transceiver
                    Dim tempCh As Integer = assign.Channel
                    If ((tempCN > 0) And (tempCN <= 4)) And ((tempCh > 0) And (tempCh <= 8)) Then
                        TxRoutingPanel.Controls("CNTx" & tempCN & "Ch" & tempCh).BackColor = Color.Green
                        CNOutCanvas.Connections.Add(New CNIOConnection( _
                            TxRoutingPanel.Controls("CNOut" & TxNum.ToString), _
                            TxRoutingPanel.Controls("CNTx" & tempCN & "Ch" & tempCh)))
                    End If
                Next
            Next
            ' Each Tx bundle's channel has a resolution box named from both, e.g. "CNTx3BR1" for
            ' bundle 3, channel 1. A resolution not listed here leaves the current selection unchanged.
            For TxNum As Integer = 1 To 4
                For ChNum As Integer = 1 To 8
                    Dim box As DomainUpDown = CType(TxRoutingPanel.Controls("CNTx" & TxNum).Controls("CNTx" & TxNum & "BR" & ChNum), DomainUpDown)
                    Select Case amp.TxBundles.GetResolution(TxNum, ChNum)
                        Case IBundles.BitResolution.Bits16
                            box.SelectedItem = "16"
                        Case IBundles.BitResolution.Bits20
                            box.SelectedItem = "20"
                        Case IBundles.BitResolution.Bits24
                            box.SelectedItem = "24"
                    End Select
                Next
            Next
            ResumeLayout()
        Catch ex As Exception
            ' An exception stops the sync where it occurred and keeps whatever was already
            ' updated; it is swallowed here, so the caller gets no signal.
            ResumeLayout()
        End Try
    End Sub

#End Region

#Region "Control"


#Region "Routing Matrix"


    ''' <summary>
    ''' A Silver channel is the pending pick. Clicking it again cancels the pick. Otherwise any
    ''' other pick is cleared, this channel becomes the pick, and if an input label is armed
    ''' (IndianRed) the link is made or toggled at once.
    ''' </summary>
    Private Sub CNRxCh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
         CNRx1Ch1.Click, CNRx1Ch2.Click, CNRx1Ch3.Click, CNRx1Ch4.Click, CNRx1Ch5.Click, _
         CNRx1Ch6.Click, CNRx1Ch7.Click, CNRx1Ch8.Click, CNRx2Ch1.Click, CNRx2Ch2.Click, _
         CNRx2Ch3.Click, CNRx2Ch4.Click, CNRx2Ch5.Click, CNRx2Ch7.Click, CNRx2Ch8.Click, _
         CNRx2Ch6.Click, CNRx3Ch1.Click, CNRx3Ch2.Click, CNRx3Ch3.Click, CNRx3Ch4.Click, _
         CNRx3Ch5.Click, CNRx3Ch6.Click, CNRx3Ch7.Click, CNRx3Ch8.Click, CNRx4Ch1.Click, _
         CNRx4Ch2.Click, CNRx4Ch3.Click, CNRx4Ch6.Click, CNRx4Ch4.Click, CNRx4Ch8.Click, _
         CNRx4Ch7.Click, CNRx4Ch5.Click

        Dim modCtrl As Control = DirectCast(sender, Control)
        ' Cancelling restores Blue if the channel still has a link and White if not.
        If modCtrl.BackColor = Color.Silver Then
            If CNInCanvas.HasConnectionWithTx(modCtrl) Then
                modCtrl.BackColor = Color.Blue
            Else
                modCtrl.BackColor = Color.White
            End If
        Else
            ' Restoring every other Silver channel keeps at most one Rx channel picked at a time.
            For CNNum As Integer = 1 To 4
                For CHNum As Integer = 1 To 8
                    modCtrl = RxRoutingPanel.Controls("CNRx" & CNNum & "Ch" & CHNum)
                    If modCtrl.BackColor = Color.Silver Then
                        If CNInCanvas.HasConnectionWithTx(modCtrl) Then
                            modCtrl.BackColor = Color.Blue
                        Else
                            modCtrl.BackColor = Color.White
                        End If
                    End If
                Next
            Next
            modCtrl = DirectCast(sender, Control)
            modCtrl.BackColor = Color.Silver
            ' Bundle and channel come from fixed name positions: "CNRx3Ch5" gives 3 at index 4 and
            ' 5 at index 7. This relies on single-digit numbers.
            Dim CN As Integer = Integer.Parse(modCtrl.Name.Substring(4, 1))
            Dim CH As Integer = Integer.Parse(modCtrl.Name.Substring(7, 1))
            Dim inNum As Integer
            Dim InCN() As AntiAliasLabel = New AntiAliasLabel() _
                {CNIn1, CNIn2, CNIn3, CNIn4, CNIn5, CNIn6, CNIn7, CNIn8}
            ' Exit For below means only the first armed input is used.
            For Each InCtrl As AntiAliasLabel In InCN
                If InCtrl.BackColor = Color.IndianRed Then
                    inNum = Integer.Parse(InCtrl.Name.Substring(4))
                    CNInCanvas.ChangeTxBackByRx(InCtrl, Color.White)
                    ' Choosing an already linked pair removes the link and reports input 0.
                    ' Otherwise the old links of both the input and the channel are removed first,
                    ' so each input and each Rx channel keep at most one link.
                    If CNInCanvas.HasConnection(modCtrl, InCtrl) Then
                        CNInCanvas.RemoveByRx(InCtrl)
                        inNum = 0
                    Else
                        CNInCanvas.RemoveByRx(InCtrl)
                        CNInCanvas.RemoveByTx(modCtrl)
                        CNInCanvas.Connections.Add(New CNIOConnection(modCtrl, InCtrl))
                        modCtrl.BackColor = Color.Blue
                    End If
                    ' The input goes back to Tomato, its unarmed color, whichever branch ran.
                    InCtrl.BackColor = Color.Tomato
                    RxRoutingPanel.Refresh()
                    ' InNum is 0 when a link was removed; otherwise it is the input number parsed
                    ' from the label name, e.g. "CNIn6" gives 6.
                    RaiseEvent NewCNIOConnectionRx(inNum, CN, CH)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirrors CNRxCh_Click for Tx channels, with Green for linked and MediumSeaGreen for an armed
    ''' output.
    ''' </summary>
    Private Sub CNTxCh_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles CNTx1Ch1.Click, CNTx1Ch2.Click, CNTx1Ch7.Click, CNTx1Ch8.Click, CNTx1Ch5.Click, _
         CNTx1Ch6.Click, CNTx1Ch3.Click, CNTx1Ch4.Click, CNTx4Ch7.Click, CNTx2Ch7.Click, _
         CNTx2Ch8.Click, CNTx4Ch8.Click, CNTx2Ch5.Click, CNTx2Ch6.Click, CNTx4Ch5.Click, _
         CNTx2Ch3.Click, CNTx2Ch4.Click, CNTx4Ch6.Click, CNTx2Ch1.Click, CNTx4Ch3.Click, _
         CNTx2Ch2.Click, CNTx4Ch4.Click, CNTx4Ch1.Click, CNTx4Ch2.Click, CNTx3Ch7.Click, _
         CNTx3Ch8.Click, CNTx3Ch5.Click, CNTx3Ch6.Click, CNTx3Ch3.Click, CNTx3Ch4.Click, _
         CNTx3Ch2.Click, CNTx3Ch1.Click
        Dim modCtrl As Control = DirectCast(sender, Control)
        If modCtrl.BackColor = Color.Silver Then
            If CNOutCanvas.HasConnectionWithRx(modCtrl) Then
                modCtrl.BackColor = Color.Green
            Else
                modCtrl.BackColor = Color.White
            End If
        Else
            For CNNum As Integer = 1 To 4
                For CHNum As Integer = 1 To 8
                    modCtrl = TxRoutingPanel.Controls("CNTx" & CNNum & "Ch" & CHNum)
                    If modCtrl.BackColor = Color.Silver Then
                        If CNOutCanvas.HasConnectionWithRx(modCtrl) Then
                            modCtrl.BackColor = Color.Green
                        Else
                            modCtrl.BackColor = Color.White
                        End If
                    End If
                Next
            Next
            modCtrl = DirectCast(sender, Control)
            modCtrl.BackColor = Color.Silver
            Dim CN As Integer = Integer.Parse(modCtrl.Name.Substring(4, 1))
            Dim CH As Integer = Integer.Parse(modCtrl.Name.Substring(7, 1))
            Dim outNum As Integer
            Dim OutCN() As AntiAliasLabel = New AntiAliasLabel() _
                {CNOut1, CNOut2, CNOut3, CNOut4, CNOut5, CNOut6, CNOut7, CNOut8}
            For Each OutCtrl As AntiAliasLabel In OutCN
                If OutCtrl.BackColor = Color.MediumSeaGreen Then
                    ' "CNOut4".Substring(5) gives 4.
                    outNum = Integer.Parse(OutCtrl.Name.Substring(5))
                    CNOutCanvas.ChangeTxBackByRx(OutCtrl, Color.White)
                    ' Only the Tx channel's own link is removed before adding, not the output's
                    ' other links, so an output can feed several Tx channels while each Tx channel
                    ' keeps one source, matching SyncToAmp.
                    If CNOutCanvas.HasConnection(OutCtrl, modCtrl) Then
                        CNOutCanvas.RemoveByRx(modCtrl)
                        modCtrl.BackColor = Color.White
                        ' An unlinked Tx channel goes White and the event reports output 0.
                        outNum = 0
                    Else
                        CNOutCanvas.RemoveByRx(modCtrl)
                        CNOutCanvas.Connections.Add(New CNIOConnection(OutCtrl, modCtrl))
                        modCtrl.BackColor = Color.Green
                    End If
                    ' The output goes back to PaleGreen, its unarmed color.
                    OutCtrl.BackColor = Color.PaleGreen
                    TxRoutingPanel.Refresh()
                    RaiseEvent NewCNIOConnectionTx(outNum, CN, CH)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Clicking an armed (IndianRed) input disarms it. Otherwise it is armed, and if a Rx channel
    ''' is already Silver the link is made or toggled at once; if none is, the input stays armed
    ''' until CNRxCh_Click completes the pair.
    ''' </summary>
    Private Sub CNIn_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles CNIn1.Click, CNIn2.Click, CNIn3.Click, CNIn4.Click, CNIn5.Click, CNIn6.Click, _
        CNIn7.Click, CNIn8.Click
        Dim modCtrl As Control = DirectCast(sender, Control)
        If modCtrl.BackColor = Color.IndianRed Then
            modCtrl.BackColor = Color.Tomato
        Else
            modCtrl.BackColor = Color.IndianRed
            For CNNum As Integer = 1 To 4
                For CHNum As Integer = 1 To 8
                    Dim CNRxCtrl As Control = RxRoutingPanel.Controls("CNRx" & CNNum & "Ch" & CHNum)
                    If CNRxCtrl.BackColor = Color.Silver Then
                        ' "CNIn3".Substring(4, 1) gives 3. It is reset to 0 below when the chosen
                        ' pair was already linked, meaning the link was removed.
                        Dim inNum As Integer = Integer.Parse(modCtrl.Name.Substring(4, 1))
                        CNInCanvas.ChangeTxBackByRx(modCtrl, Color.White)
                        If CNInCanvas.HasConnection(CNRxCtrl, modCtrl) Then
                            CNInCanvas.RemoveByRx(modCtrl)
                            inNum = 0
                        Else
                            CNInCanvas.RemoveByRx(modCtrl)
                            CNInCanvas.RemoveByTx(CNRxCtrl)
                            CNInCanvas.Connections.Add(New CNIOConnection(CNRxCtrl, modCtrl))
                            CNRxCtrl.BackColor = Color.Blue
                        End If
                        ' Completing a pair disarms the input, so the event carries the channel's
                        ' loop indices as its bundle and channel.
                        modCtrl.BackColor = Color.Tomato
                        RxRoutingPanel.Refresh()
                        RaiseEvent NewCNIOConnectionRx(inNum, CNNum, CHNum)
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same two-step pairing as CNIn_Click, seen from the output side. The picked Tx channel's
    ''' prior link is replaced, and the output's other links stay.
    ''' </summary>
    Private Sub CNOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles CNOut1.Click, CNOut2.Click, CNOut3.Click, CNOut4.Click, CNOut5.Click, CNOut6.Click, _
        CNOut7.Click, CNOut8.Click
        Dim modCtrl As Control = DirectCast(sender, Control)
        If modCtrl.BackColor = Color.MediumSeaGreen Then
            modCtrl.BackColor = Color.PaleGreen
        Else
            modCtrl.BackColor = Color.MediumSeaGreen
            For CNNum As Integer = 1 To 4
                For CHNum As Integer = 1 To 8
                    Dim CNTxCtrl As Control = TxRoutingPanel.Controls("CNTx" & CNNum & "Ch" & CHNum)
                    If CNTxCtrl.BackColor = Color.Silver Then
                        ' Stripping the prefix gives the same number as Substring(5), e.g.
                        ' "CNOut7" gives 7.
                        Dim outNum As Integer = Integer.Parse(modCtrl.Name.Replace("CNOut", ""))
                        If CNOutCanvas.HasConnection(modCtrl, CNTxCtrl) Then
                            CNOutCanvas.RemoveByRx(CNTxCtrl)
                            CNTxCtrl.BackColor = Color.White
                            ' 0 tells listeners that the link was removed rather than made.
                            outNum = 0
                        Else
                            CNOutCanvas.RemoveByRx(CNTxCtrl)
                            CNOutCanvas.Connections.Add(New CNIOConnection(modCtrl, CNTxCtrl))
                            CNTxCtrl.BackColor = Color.Green
                        End If
                        modCtrl.BackColor = Color.PaleGreen
                        TxRoutingPanel.Refresh()
                        RaiseEvent NewCNIOConnectionTx(outNum, CNNum, CHNum)
                    End If
                Next
            Next
        End If
    End Sub

#End Region

#Region "Rx/Tx Bundles"

    ''' <summary>
    ''' Bundle changes are reported only while the box has focus, so values set by SyncToAmp raise
    ''' nothing. "CNRx2Bundle" gives Rx 2 at index 4.
    ''' </summary>
    Private Sub CNRxBundle_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles CNRx1Bundle.ValueChanged, CNRx2Bundle.ValueChanged, CNRx3Bundle.ValueChanged, CNRx4Bundle.ValueChanged
        Dim ctrl As NumericUpDown = DirectCast(sender, NumericUpDown)
        Dim RxNum As Integer = Integer.Parse(ctrl.Name.Substring(4, 1))
        If ctrl.Focused Then
            RaiseEvent CNRxBundleChanged(RxNum, Convert.ToInt32(ctrl.Value))
        End If
    End Sub


    ''' <summary>
    ''' Same focus rule as the Rx boxes. "CNTx4Bundle" gives Tx 4.
    ''' </summary>
    Private Sub CNTxBundle_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
            CNTx1Bundle.ValueChanged, CNTx2Bundle.ValueChanged, CNTx3Bundle.ValueChanged, CNTx4Bundle.ValueChanged
        Dim ctrl As NumericUpDown = DirectCast(sender, NumericUpDown)
        Dim TxNum As Integer = Integer.Parse(ctrl.Name.Substring(4, 1))
        If ctrl.Focused Then
            RaiseEvent CNTxBundleChanged(TxNum, Convert.ToInt32(ctrl.Value))
        End If
    End Sub

    ''' <summary>
    ''' Box names carry both numbers: "CNTx3BR1" gives Tx 3 at index 4 and channel 1 at index 7, the
    ''' same scheme SyncToAmp uses to find the box.
    ''' </summary>
    Private Sub CNTxBR_SelectedItemChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles CNTx1BR1.SelectedItemChanged, CNTx1BR2.SelectedItemChanged, CNTx1BR3.SelectedItemChanged, CNTx1BR4.SelectedItemChanged, _
        CNTx1BR5.SelectedItemChanged, CNTx1BR6.SelectedItemChanged, CNTx1BR7.SelectedItemChanged, CNTx1BR8.SelectedItemChanged, _
        CNTx2BR1.SelectedItemChanged, CNTx2BR2.SelectedItemChanged, CNTx2BR3.SelectedItemChanged, CNTx2BR4.SelectedItemChanged, _
        CNTx2BR5.SelectedItemChanged, CNTx2BR6.SelectedItemChanged, CNTx2BR7.SelectedItemChanged, CNTx2BR8.SelectedItemChanged, _
        CNTx3BR1.SelectedItemChanged, CNTx3BR2.SelectedItemChanged, CNTx3BR3.SelectedItemChanged, CNTx3BR4.SelectedItemChanged, _
        CNTx3BR5.SelectedItemChanged, CNTx3BR6.SelectedItemChanged, CNTx3BR7.SelectedItemChanged, CNTx3BR8.SelectedItemChanged, _
        CNTx4BR1.SelectedItemChanged, CNTx4BR2.SelectedItemChanged, CNTx4BR3.SelectedItemChanged, CNTx4BR4.SelectedItemChanged, _
        CNTx4BR5.SelectedItemChanged, CNTx4BR6.SelectedItemChanged, CNTx4BR7.SelectedItemChanged, CNTx4BR8.SelectedItemChanged
        Dim ctrl As DomainUpDown = DirectCast(sender, DomainUpDown)
        Dim TxNum As Integer = Integer.Parse(ctrl.Name.Substring(4, 1))
        Dim ChNum As Integer = Integer.Parse(ctrl.Name.Substring(7, 1))
        If ctrl.Focused Then
            ' Only "16", "20" and "24" map to a BitResolution; any other item raises nothing.
            Dim Text As String = ctrl.SelectedItem.ToString
            If Text = "16" Then
                RaiseEvent CNTxBRChanged(TxNum, ChNum, RCData.IBundles.BitResolution.Bits16)
            ElseIf Text = "20" Then
                RaiseEvent CNTxBRChanged(TxNum, ChNum, RCData.IBundles.BitResolution.Bits20)
            ElseIf Text = "24" Then
                RaiseEvent CNTxBRChanged(TxNum, ChNum, RCData.IBundles.BitResolution.Bits24)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Forwards the button press as a parameterless event for the host to handle.
    ''' </summary>
    Private Sub SizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeButton.Click
        RaiseEvent SizeButtonClicked()
    End Sub

#Region "Passthrough"


    ''' <summary>
    ''' Presses, releases and moves on NameLabel are re-raised as this control's own events. The
    ''' sender stays the label, so the coordinates in e are relative to the label, not to this
    ''' control.
    ''' </summary>
    Private Sub Back_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NameLabel.MouseDown
        RaiseEvent MouseDown(sender, e)
    End Sub

    Private Sub Back_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NameLabel.MouseUp
        RaiseEvent MouseUp(sender, e)
    End Sub

    Private Sub Back_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NameLabel.MouseMove
        RaiseEvent MouseMove(sender, e)
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Event signatures raised above. Rx, Tx and channel numbers come from control names, so they
    ''' range over 1-4 and 1-8.
    ''' </summary>
    Public Delegate Sub CNRxBundleChangedEventHandler(ByVal RxNum As Integer, ByVal NewBundle As Integer)
    Public Delegate Sub CNTxBRChangedEventHandler(ByVal TxNum As Integer, ByVal ChNum As Integer, ByVal NewBR As RCData.IBundles.BitResolution)
    Public Delegate Sub CNTxBundleChangedEventHandler(ByVal TxNum As Integer, ByVal NewBundle As Integer)
    Public Delegate Sub MouseDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseMoveEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseUpEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ''' <summary>
    ''' InNum or OutNum is 0 when the click removed a link, and 1-8 when it made one.
    ''' </summary>
    Public Delegate Sub NewCNIOConnectionRxEventHandler(ByVal InNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer)
    Public Delegate Sub NewCNIOConnectionTxEventHandler(ByVal OutNum As Integer, ByVal TxNum As Integer, ByVal ChNum As Integer)
    Public Delegate Sub SizeButtonClickedEventHandler()

End Class

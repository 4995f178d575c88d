''' <summary>
''' Context menu that turns its item clicks into typed events for the control that owns it. The
''' three latency items act as a radio group: the clicked one is checked, the other two are
''' unchecked, and NewLatencySelect reports the matching LatencyType. Copy, paste and delete clicks
''' are passed on as parameterless events, with no state kept here. The 32 Calrilix channel items
''' share one handler that reads the input, receiver and channel numbers out of the clicked item's
''' Name.
''' </summary>
Public Class RoutingContextMenuStrip

    Public Event NewSampleRateSelect(ByVal NewRate As Integer)
    Public Event NewLatencySelect(ByVal NewLatency As RCData.IAmp.LatencyType)
    Public Event CopyClicked()
    Public Event PasteClicked()
    Public Event DeleteClicked()
    Public Event NewCalrilixInputSelect(ByVal InputNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer)

    ''' <summary>
    ''' The sender is matched by reference against each item. The check marks are updated before the
    ''' event is raised, so a listener already sees the new selection. A sender that matches none of
    ''' the items raises nothing.
    ''' </summary>
    Private Sub NewLatency_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardLatencyMenuItem.Click, LowestLatencyMenuItem.Click, LowLatencyMenuItem.Click
        Dim selectedmenuitem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

        If selectedmenuitem.Equals(StandardLatencyMenuItem) Then
            StandardLatencyMenuItem.Checked = True
            LowLatencyMenuItem.Checked = False
            LowestLatencyMenuItem.Checked = False
            RaiseEvent NewLatencySelect(RCData.IAmp.LatencyType.StandardLatency)
        ElseIf selectedmenuitem.Equals(LowLatencyMenuItem) Then
            StandardLatencyMenuItem.Checked = False
            LowLatencyMenuItem.Checked = True
            LowestLatencyMenuItem.Checked = False
            RaiseEvent NewLatencySelect(RCData.IAmp.LatencyType.LowLatency)
        ElseIf selectedmenuitem.Equals(LowestLatencyMenuItem) Then
            StandardLatencyMenuItem.Checked = False
            LowLatencyMenuItem.Checked = False
            LowestLatencyMenuItem.Checked = True
            RaiseEvent NewLatencySelect(RCData.IAmp.LatencyType.LowestLatency)
        End If
    End Sub

    Private Sub CopyItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyItem.Click
        RaiseEvent CopyClicked()
    End Sub

    Private Sub PasteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteItem.Click
        RaiseEvent PasteClicked()
    End Sub

    Private Sub DeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteItem.Click
        RaiseEvent DeleteClicked()
    End Sub

    ''' <summary>
    ''' The numbers come only from the item's Name, so renaming a designer item changes what gets
    ''' reported.
    ''' </summary>
    Private Sub CalrilixInputItemClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CN1R1Ch1.Click, CN1R1Ch2.Click, CN1R1Ch3.Click, CN1R1Ch4.Click, CN1R1Ch5.Click, CN1R1Ch6.Click, CN1R1Ch7.Click, CN1R1Ch8.Click, CN1R2Ch1.Click, CN1R2Ch2.Click, CN1R2Ch3.Click, CN1R2Ch4.Click, CN1R2Ch5.Click, CN1R2Ch6.Click, CN1R2Ch7.Click, CN1R2Ch8.Click, CN2R1Ch1.Click, CN2R1Ch2.Click, CN2R1Ch3.Click, CN2R1Ch4.Click, CN2R1Ch5.Click, CN2R1Ch6.Click, CN2R1Ch7.Click, CN2R1Ch8.Click, CN2R2Ch1.Click, CN2R2Ch2.Click, CN2R2Ch3.Click, CN2R2Ch4.Click, CN2R2Ch5.Click, CN2R2Ch6.Click, CN2R2Ch7.Click, CN2R2Ch8.Click

        'figure out which menu item was selected
        Dim clickedItem As String = CType(sender, ToolStripMenuItem).Name
        Dim cNumber As Integer 'number of the calrilix input (1 - 2)
        Dim rNumber As Integer 'number of the calrilix reciever (1-2)
        Dim chNumber As Integer 'number of the calrilix channel (1 - 8)

        'set calrilix input number
        cNumber = 1
        ' The input number defaults to 1 and becomes 2 only when the name contains the text "CN2".
        If clickedItem.Contains("CN2") Then
            cNumber = 2
        End If

        'set calrilix reciever number
        rnumber = 1
        ' In names like "CN2R1Ch2" the text "2R" is not "R2", so only "R2" items give receiver 2.
        If clickedItem.Contains("R2") Then
            rNumber = 2
        End If

        ' The final character must be the channel digit. For example, "CN2R1Ch7" gives 7, so the
        ' event reports (2, 1, 7).
        chNumber = Integer.Parse(clickedItem.Substring(clickedItem.Length() - 1))

        RaiseEvent NewCalrilixInputSelect(cNumber, rNumber, chNumber)

    End Sub

End Class

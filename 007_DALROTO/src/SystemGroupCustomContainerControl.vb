Imports RCData

''' <summary>
''' The canvas of the main window. It holds the Amp, Group and Source tiles (each under the model
''' name of its object, so that Controls(name) finds it), keeps the selection and the copied item,
''' shows the user's background picture in BackgroundPanel (the logo otherwise), passes the view
''' mode on to the tiles, raises NodeDropped for tree nodes dropped on it, and draws the CalriLix
''' bundle connections of the selected transmitter from CNCanvas.Connections.
''' The connections are painted here, beneath the tiles, and CNCanvas itself has no area: Mono
''' paints a transparent overlay black and gives it the clicks meant for the tiles below.
''' CNCanvas.Visible and showCanvas still say whether the lines show.
''' </summary>
Public Class SystemGroupCustomContainerControl
    Inherits UserControl

    Public Event NodeDropped(ByRef DroppedNode As CSpeakerTreeNode, ByVal DroppedAt As Point)
    Public Event SelectedItemChanged(ByRef item As SystemGroupItem)
    Public Event MovedObjToNewGroup(ByVal ObjName As String, ByVal NewGroupName As String, ByVal ObjPath As String())

    Friend WithEvents CNCanvas As CNConnectionCanvas
    Friend WithEvents BackgroundPanel As CustomPanel

    Public SelectedItem As New systemgroupItemCollection
    Public CopyItem As SystemGroupItem
    Public showCanvas As Boolean = True

    ' the transmitter whose bundle connections are shown
    Public _TxSelectedSpkr As Amp
    Public _TxSelectedSrc As RoutingSource
    Public _TxSelectedNum As Integer

    Public Property ItemLeft As Short
    Public Property ItemTop As Short
    Public Property ListeneeItem As Amp
    Public Property ListenerItem As Amp

    Private _ViewMode As String = "Connect"
    Private _Logo As Image
    Private ReadOnly LineColor As Color = Color.RoyalBlue

    Public Sub New()
        Me.DoubleBuffered = True
        CNCanvas = New CNConnectionCanvas With {.Name = "CNCanvas", .Size = Size.Empty}
        BackgroundPanel = New CustomPanel With {.Name = "BackgroundPanel", .Visible = False, .BackgroundImageLayout = ImageLayout.None}
        Controls.Add(CNCanvas)
        Controls.Add(BackgroundPanel)
    End Sub

#Region "Tiles and selection"
    ''' <summary>A tile joins in the current view mode.</summary>
    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        MyBase.OnControlAdded(e)
        If TypeOf e.Control Is SystemGroupItem Then DirectCast(e.Control, SystemGroupItem).ViewModeChanged(_ViewMode)
    End Sub

    Protected Overrides Sub OnControlRemoved(ByVal e As ControlEventArgs)
        MyBase.OnControlRemoved(e)
        Dim item As SystemGroupItem = TryCast(e.Control, SystemGroupItem)
        If item Is Nothing Then Return
        If SelectedItem.Contains(item) Then
            SelectedItem.Remove(item)
            RaiseSelectionChanged()
        End If
        If CopyItem Is item Then CopyItem = Nothing
        If _TxSelectedSpkr Is item OrElse (_TxSelectedSrc IsNot Nothing AndAlso _TxSelectedSrc.Parent Is item) Then ClearTxSelection()
    End Sub

    ''' <summary>A tile is being selected: without Ctrl it becomes the only selected one.</summary>
    Friend Sub Item_Selected(ByRef child As SystemGroupItem)
        If Not My.Computer.Keyboard.CtrlKeyDown Then
            For Each other As SystemGroupItem In New ArrayList(SelectedItem)
                If other IsNot child Then other.Selected = False
            Next
            SelectedItem.Clear()
        End If
        If Not SelectedItem.Contains(child) Then SelectedItem.Add(child)
        RaiseSelectionChanged()
    End Sub

    Friend Sub Item_Deselected(ByRef child As SystemGroupItem)
        If SelectedItem.Contains(child) Then SelectedItem.Remove(child)
        child.SetContextMenuStrip(False)
        RaiseSelectionChanged()
    End Sub

    ''' <summary>Several selected tiles get the multi-select menu; the event carries the last selected tile, or Nothing.</summary>
    Private Sub RaiseSelectionChanged()
        For Each s As SystemGroupItem In SelectedItem
            s.SetContextMenuStrip(SelectedItem.Count > 1)
        Next
        If SelectedItem.Count = 0 Then
            RaiseEvent SelectedItemChanged(Nothing)
        Else
            RaiseEvent SelectedItemChanged(SelectedItem(SelectedItem.Count - 1))
        End If
    End Sub

    ''' <summary>A click on the empty canvas clears the selection.</summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If SelectedItem.Count = 0 Then Return
        For Each s As SystemGroupItem In SelectedItem
            s.Selected = False
        Next
        SelectedItem.Clear()
        RaiseSelectionChanged()
    End Sub

    ''' <summary>Dragging a selected tile moves all selected tiles that stand on their own.</summary>
    Friend Sub Item_Moving(ByVal mouseDiff As Point)
        SuspendLayout()
        For Each s As SystemGroupItem In SelectedItem
            If Not s.AmTiny Then
                s.Location = New Point(Math.Max(s.Left + mouseDiff.X, AutoScrollPosition.X), Math.Max(s.Top + mouseDiff.Y, AutoScrollPosition.Y))
                If TypeOf s Is Group Then DirectCast(s, Group).ShiftKids()
            End If
        Next
        ResumeLayout()
        RedrawCanvas()
    End Sub

    Friend Sub Item_Moved()
        RedrawCanvas()
    End Sub

    Public Sub SetCopyItem()
        If SelectedItem.Count > 0 Then CopyItem = SelectedItem(0)
    End Sub

    ''' <summary>The tile showing OldAmp shows NewAmp from now on, under its name.</summary>
    Public Sub ReplaceAmp(ByRef OldAmp As IAmp, ByRef NewAmp As IAmp)
        For Each c As Control In Controls
            Dim tile As Amp = TryCast(c, Amp)
            If tile IsNot Nothing AndAlso tile.myAmp Is OldAmp Then
                tile.myAmp = NewAmp
                tile.Name = NewAmp.Name
                Exit For
            End If
        Next
    End Sub

    ''' <summary>"Connect", "Control" or "Monitor": every tile changes its view, open groups lay out their members again.</summary>
    Public Sub ViewModeChanged(ByVal ModeName As String)
        _ViewMode = ModeName
        SuspendLayout()
        For Each c As Control In Controls
            If TypeOf c Is SystemGroupItem Then DirectCast(c, SystemGroupItem).ViewModeChanged(ModeName)
        Next
        For Each c As Control In Controls
            If TypeOf c Is Group AndAlso Not DirectCast(c, Group).AmTiny Then DirectCast(c, Group).ShiftKids()
        Next
        ResumeLayout()
        RedrawCanvas()
    End Sub
#End Region

#Region "Background"
    ''' <summary>The picture replaces the logo (the container's own BackgroundImage is then Nothing).</summary>
    Public Sub SetBackground(ByVal img As Image)
        If _Logo Is Nothing Then _Logo = BackgroundImage
        BackgroundImage = Nothing
        BackgroundPanel.BackgroundImage = New Bitmap(img)
        BackgroundPanel.Bounds = New Rectangle(AutoScrollPosition, img.Size)
        BackgroundPanel.Visible = True
        BackgroundPanel.SendToBack()
    End Sub

    Public Sub ClearBackground()
        BackgroundPanel.Visible = False
        BackgroundPanel.BackgroundImage = Nothing
        If _Logo IsNot Nothing Then BackgroundImage = _Logo
    End Sub
#End Region

#Region "Tree nodes dropped on the canvas"
    Private Const NodeListFormat As String = "System.Collections.ArrayList"

    Protected Overrides Sub OnDragEnter(ByVal e As DragEventArgs)
        MyBase.OnDragEnter(e)
        If e.AllowedEffect <> DragDropEffects.None AndAlso e.Data.GetDataPresent(NodeListFormat) Then e.Effect = DragDropEffects.Move
    End Sub

    Protected Overrides Sub OnDragDrop(ByVal e As DragEventArgs)
        MyBase.OnDragDrop(e)
        Dim nodes As ArrayList = TryCast(e.Data.GetData(NodeListFormat), ArrayList)
        If nodes Is Nothing Then Return
        Dim at As Point = PointToClient(New Point(e.X, e.Y))
        For Each w As MWControlSuite.MWTreeNodeWrapper In nodes
            Dim node As CSpeakerTreeNode = TryCast(w.Node, CSpeakerTreeNode)
            If node IsNot Nothing AndAlso node.Parent IsNot Nothing Then RaiseEvent NodeDropped(node, at)
        Next
    End Sub
#End Region

#Region "Bundle connections"
    Public Sub SpkrTxSelected(ByRef Spkr As Amp, ByVal TxNum As Integer)
        _TxSelectedSpkr = Spkr
        _TxSelectedSrc = Nothing
        _TxSelectedNum = TxNum
        ShowTxConnections(CType(Spkr.RoutingPanel.Controls("Tx" & TxNum), Button), Spkr.myAmp)
    End Sub

    Public Sub SrcTxSelected(ByRef Src As RoutingSource, ByVal TxNum As Integer)
        _TxSelectedSrc = Src
        _TxSelectedSpkr = Nothing
        _TxSelectedNum = TxNum
        ShowTxConnections(CType(Src.Controls("Tx" & TxNum), Button), CType(Src.Parent, Source).myAmp)
    End Sub

    ''' <summary>With a transmitter selected, a receiver clicked on another device is set to the transmitter's bundle.</summary>
    Public Sub RxSelected(ByRef RxPanel As RoutingSource, ByVal RxNum As Integer)
        Dim txAmp As IAmp = Nothing
        If _TxSelectedSrc IsNot Nothing Then txAmp = CType(_TxSelectedSrc.Parent, Source).myAmp
        If _TxSelectedSpkr IsNot Nothing Then txAmp = _TxSelectedSpkr.myAmp
        If txAmp Is Nothing OrElse RxPanel Is _TxSelectedSrc Then Return
        Dim bundle As Integer = txAmp.TxBundles.BundleNum(_TxSelectedNum)
        If bundle = 0 Then Return
        If Not CType(RxPanel.Parent, Source).myAmp.RxBundles.SetBundle(RxNum, bundle) Then
            MsgBox("Error setting Receiver " & RxNum & " to Bundle " & bundle & ".", MsgBoxStyle.MsgBoxSetForeground)
        ElseIf _TxSelectedSrc IsNot Nothing Then
            SrcTxSelected(_TxSelectedSrc, _TxSelectedNum)
        Else
            SpkrTxSelected(_TxSelectedSpkr, _TxSelectedNum)
        End If
    End Sub

    Private Sub ShowTxConnections(ByVal Tx As Button, ByVal TxAmp As IAmp)
        HideLines()
        ClearLines()
        ClearConnectedColors()
        DrawLines(Tx, TxAmp.TxBundles.BundleNum(_TxSelectedNum))
    End Sub

    Private Sub ClearTxSelection()
        _TxSelectedSpkr = Nothing
        _TxSelectedSrc = Nothing
        _TxSelectedNum = 0
        ClearLines()
    End Sub

    ''' <summary>Each tile's routing panel with its device: receivers are buttons Rx1, Rx2, ...</summary>
    Private Iterator Function RoutingPanels() As IEnumerable(Of KeyValuePair(Of Control, IAmp))
        For Each c As Control In Controls
            If TypeOf c Is Amp Then Yield New KeyValuePair(Of Control, IAmp)(DirectCast(c, Amp).RoutingPanel, DirectCast(c, Amp).myAmp)
            If TypeOf c Is Source Then Yield New KeyValuePair(Of Control, IAmp)(DirectCast(c, Source).RoutingPanel, DirectCast(c, Source).myAmp)
        Next
    End Function

    ''' <summary>A line from Tx to every receiver of the other devices that listens to the bundle; those receivers take the line colour.</summary>
    Public Sub DrawLines(ByVal Tx As Button, ByVal BundleNum As Integer)
        If BundleNum <> 0 Then
            For Each panel As KeyValuePair(Of Control, IAmp) In RoutingPanels()
                If panel.Key Is Tx.Parent Then Continue For
                For i As Integer = 1 To 4
                    Dim rx As Button = TryCast(panel.Key.Controls("Rx" & i), Button)
                    If rx Is Nothing Then Exit For
                    If panel.Value.RxBundles.BundleNum(i) = BundleNum Then
                        CNCanvas.Connections.Add(New CNConnection(Tx, rx, LineColor))
                        rx.BackColor = LineColor
                    End If
                Next
            Next
        End If
        RedrawCanvas()
    End Sub

    Public Sub ClearLines()
        CNCanvas.Connections.Clear()
        Invalidate()
    End Sub

    Public Sub HideLines()
        CNCanvas.Visible = False
        Invalidate()
    End Sub

    Public Sub ClearConnectedColors()
        For Each panel As KeyValuePair(Of Control, IAmp) In RoutingPanels()
            For i As Integer = 1 To 4
                Dim rx As Control = panel.Key.Controls("Rx" & i)
                If rx Is Nothing Then Exit For
                rx.BackColor = Color.Black
            Next
        Next
    End Sub

    ''' <summary>Lines show while showCanvas is set and the tiles are in the Connect view.</summary>
    Public Sub RedrawCanvas()
        CNCanvas.Visible = showCanvas AndAlso _ViewMode = "Connect"
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Not CNCanvas.Visible Then Return
        Dim connection As CNConnectionCollection.CNConnectionEnumerator = CNCanvas.Connections.GetEnumerator
        Do While connection.MoveNext
            connection.Current.Draw(e.Graphics, Point.Empty)
        Loop
    End Sub

    Protected Overrides Sub OnScroll(ByVal se As ScrollEventArgs)
        MyBase.OnScroll(se)
        Invalidate()
    End Sub
#End Region

End Class

''' <summary>
''' CSpeakerTreeNode is a TreeNode that wraps either an RCData amp (also used for source nodes) or
''' an RCData group. It shows the amp's state through its icon, background colour and tooltip, and
''' turns context-menu clicks into requests on the owning CSpeakerTreeView. Amp and group events can
''' arrive on other threads, so each handler first re-invokes itself on the TreeView's thread before
''' it touches the node. Where a node sits in the tree decides its amp's groups: UpdateGroupGrouping
''' walks down the children, and UpdateAmpGrouping writes up to four path segments into the amp's
''' Groups and sends them. Deletion requests go through the tree view; a node removes itself
''' directly only when its wrapped amp or group is disposed.
''' </summary>
Public Class CSpeakerTreeNode
    Inherits TreeNode
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        Me.New()
        Container.Add(Me)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Because these are WithEvents, assigning a new object re-points every Handles clause below to
    ''' it, and assigning Nothing detaches them.
    ''' </summary>
    Private WithEvents _Amp As RCData.IAmp
    Private WithEvents _Group As RCData.IGroup
    ''' <summary>
    ''' Decides which backing field MyObject uses: amp and source nodes use _Amp, group nodes use
    ''' _Group, and root nodes use neither.
    ''' </summary>
    Private _Type As NodeType
    ''' <summary>
    ''' Grey marks an offline or faulted amp, and transparent is the normal state; AmpTemp uses red
    ''' and yellow and clears only those two.
    ''' </summary>
    Public notGoodColor As Color = Color.LightGray
    Public okColor As Color = Color.Transparent
    Private hotColor As Color = Color.Red
    Private warmColor As Color = Color.Yellow

    ''' <summary>
    ''' Each node owns its own menu instances, so hiding items in one node's menu leaves other
    ''' nodes' menus unchanged. Only the Type setter attaches a menu to the node; the others are
    ''' declared here so their events reach the handlers below.
    ''' </summary>
    Friend WithEvents _AmpOnNetworkContextMenuStrip As New AmpOnNetworkContextMenuStrip()
    Friend WithEvents _ScannedAmpContextMenuStrip As New ScannedAmpContextMenuStrip()
    Friend WithEvents _SourceOnNetworkContextMenuStrip As New SourceOnNetworkContextMenuStrip()
    Friend WithEvents _ScannedSourceContextMenuStrip As New ScannedSourceContextMenuStrip()
    Friend WithEvents _GroupNodeContextMenustrip As New GroupNodeContextMenuStrip()

    Public Enum NodeType
        RootNode
        AmpNode
        GroupNode
        SourceNode
    End Enum

    'The node gets deleted by the TreeView, so node must inform tree of deletion. We can't delete the node from the tree directly, as it may be holding a lock.
    Public Event DeleteNode(ByRef NodeToDelete As CSpeakerTreeNode)

    ''' <summary>
    ''' Name and Text both take the amp name, because lookups such as ChangeInnerNodeName match on
    ''' Name. In this node's amp menu the separator, Copy and Paste items are hidden.
    ''' </summary>
    Public Sub New(ByRef MyAmp As RCData.IAmp)
        Me.Name = MyAmp.Name
        Me.Text = MyAmp.Name
        _Amp = MyAmp
        _Type = NodeType.AmpNode
        _AmpOnNetworkContextMenuStrip.Seperator.Visible = False
        _AmpOnNetworkContextMenuStrip.CopyItem.Visible = False
        _AmpOnNetworkContextMenuStrip.PasteSelectItem.Visible = False
    End Sub

    ''' <summary>
    ''' This sets _Type directly and not through the Type property, so no context menu is attached
    ''' here. The group menu appears only when Type is later set to GroupNode.
    ''' </summary>
    Public Sub New(ByRef MyGroup As RCData.IGroup)
        Me.Name = MyGroup.Name
        Me.Text = MyGroup.Name
        _Group = MyGroup
        _Type = NodeType.GroupNode
        Me.ImageKey = "Group"
        Me.SelectedImageKey = "Group"
    End Sub

    ''' <summary>
    ''' Shadows TreeNode.Parent with a typed cast. It returns Nothing for a top-level node, and it
    ''' throws InvalidCastException if the parent is some other TreeNode type.
    ''' </summary>
    Public ReadOnly Property Parent() As CSpeakerTreeNode
        Get
            Return CType(MyBase.Parent, CSpeakerTreeNode)
        End Get
    End Property

    Public Property Type() As NodeType
        Get
            Return _Type
        End Get
        Set(ByVal value As NodeType)
            ' Only GroupNode swaps the menu. Other values change the type but keep whatever
            ' ContextMenuStrip is already attached.
            Select Case value
                Case NodeType.GroupNode
                    Me.ContextMenuStrip = _GroupNodeContextMenustrip
            End Select
            _Type = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns Nothing for a RootNode. The setter narrows the value to IAmp or IGroup,
    ''' which fails at run time if the object does not implement the interface for the node's
    ''' current type, so set Type first.
    ''' </summary>
    Public Property MyObject() As RCData.IAdjustable
        Get
            If _Type = NodeType.AmpNode Or _Type = NodeType.SourceNode Then
                Return _Amp
            ElseIf _Type = NodeType.GroupNode Then
                Return _Group
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As RCData.IAdjustable)
            If _Type = NodeType.AmpNode Or _Type = NodeType.SourceNode Then
                _Amp = value
            End If
            If _Type = NodeType.GroupNode Then
                _Group = value
            End If

        End Set
    End Property

    ''' <summary>
    ''' Runs for every "cleared" condition (protect off, fault off, overload stop, online),
    ''' restoring the Speaker icon and the normal colour. If the node is not in a tree it does
    ''' nothing. The Catch swallows any failure so the amp's event raiser never sees an exception.
    ''' </summary>
    Friend Sub AmpOnline() Handles _Amp.MFHFProtectOff, _Amp.LFProtectOff, _Amp.FaultOff, _Amp.ADCOverloadStop, _Amp.AmpOnline
        Try
            If TreeView Is Nothing Then
            ElseIf TreeView.InvokeRequired Then
                TreeView.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf AmpOnline))
            Else
                ImageKey = "Speaker"
                SelectedImageKey = "Speaker"
                If TreeView IsNot Nothing Then
                    ' ImageIndex is set after ImageKey and so takes precedence. IndexOfKey gives
                    ' -1 if the image list has no "Speaker" entry.
                    ImageIndex = TreeView.ImageList.Images.IndexOfKey("Speaker")
                    SelectedImageIndex = TreeView.ImageList.Images.IndexOfKey("Speaker")
                End If
                BackColor = okColor
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors AmpOnline with the NoSpeaker icon and grey background, but without a Try, so
    ''' failures reach the raiser.
    ''' </summary>
    Friend Sub AmpOffline() Handles _Amp.AmpOffline
        If TreeView Is Nothing Then
        ElseIf TreeView.InvokeRequired Then
            TreeView.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf AmpOffline))
        Else
            ImageKey = "NoSpeaker"
            SelectedImageKey = "NoSpeaker"
            If TreeView IsNot Nothing Then
                ImageIndex = TreeView.ImageList.Images.IndexOfKey("NoSpeaker")
                SelectedImageIndex = TreeView.ImageList.Images.IndexOfKey("NoSpeaker")
            End If
            BackColor = notGoodColor
        End If
    End Sub
    Friend Sub AmpDisposed() Handles _Amp.AmpDisposed
        ' Clearing _Amp first unhooks all amp handlers, so no further events reach this node. The
        ' node then removes itself on the raising thread, without Invoke.
        _Amp = Nothing
        Try
            Remove()
        Catch
        End Try
    End Sub

    Friend Sub GroupDisposed() Handles _Group.GroupDisposed
        _Group = Nothing
        ' The comparison is exact and case-sensitive. A node named "Speaker System" stays in the
        ' tree with no group behind it, and every other group node removes itself.
        If Name.Equals("Speaker System") Then 'Do not delete the Speaker System node. Just make it empty. Need handle name changes.
        Else
            Try
                Remove()
            Catch
            End Try
        End If
    End Sub

    Friend Sub AmpTemp(ByVal NewTemp As Integer) Handles _Amp.TempChanged
        ' 200 and above is red and 175 to 199 is yellow. Below 175 the node resets to transparent
        ' only if it is currently red or yellow, so a grey offline or fault colour survives. For
        ' example, 180 gives yellow, then 150 gives transparent, but 150 on a grey node stays
        ' grey. A reading of 200 or more overrides grey.
        If Object.Equals(TreeView, Nothing) Then
        ElseIf TreeView.InvokeRequired Then
            Try
                TreeView.Invoke(New AmpTempInvoker(AddressOf AmpTemp), New Object() {NewTemp})
            Catch
            End Try
        ElseIf NewTemp >= 200 Then
            BackColor = hotColor
        ElseIf NewTemp >= 175 And NewTemp < 200 Then
            BackColor = warmColor
        ElseIf BackColor = hotColor Or BackColor = warmColor Then
            BackColor = okColor
        End If
    End Sub

    ''' <summary>
    ''' Matches AmpTemp's signature so that Invoke can pass the temperature through as an argument
    ''' array.
    ''' </summary>
    Private Delegate Sub AmpTempInvoker(ByVal NewTemp As Integer)

    ''' <summary>
    ''' Only greys the background; the icon stays as it is, and AmpOnline restores the colour when
    ''' the condition clears.
    ''' </summary>
    Friend Sub AmpNotOK() Handles _Amp.MFHFProtectOn, _Amp.LFProtectOn, _Amp.FaultOn, _Amp.ADCOverload
        If TreeView Is Nothing Then
        ElseIf TreeView.InvokeRequired Then
            TreeView.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf AmpNotOK))
        Else
            BackColor = notGoodColor
        End If
    End Sub
    Private Sub AmpSyncStart() Handles _Amp.SyncingValStart
        If Object.Equals(TreeView, Nothing) Then
        ElseIf TreeView.InvokeRequired Then
            TreeView.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf AmpSyncStart))
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the tooltip once syncing ends, so it shows the values just read from the amp.
    ''' </summary>
    Private Sub AmpSyncEnd() Handles _Amp.SyncingValEnd
        If Object.Equals(TreeView, Nothing) Then
        ElseIf TreeView.InvokeRequired Then
            TreeView.Invoke(New System.Windows.Forms.MethodInvoker(AddressOf AmpSyncEnd))
        Else
            GenerateAmpToolTip()
        End If

    End Sub

    'Grouping Related Methods
    Friend Sub UpdateAmpGrouping() Handles _Amp.UpdateMyGrouping
        ' Groups is indexed 1 to 4. Under a RootNode parent all four are cleared. Otherwise
        ' FullPath is split on the separator: element 0 is the top node, and later elements are
        ' the group names. For example, "Speaker System\Front\Left\Amp1" gives Groups(1)="Front"
        ' and Groups(2)="Left". Groups(3) is blank because it equals the amp's name, and Groups(4)
        ' is blank because it lies past the array. A group with the same name as the amp is
        ' blanked too. SendGroups pushes the result to the amp.
        Dim i As Integer

        If _Type <> NodeType.AmpNode Then
            Exit Sub 'Amp should not have groups.
        End If

        If Not Object.Equals(Me.Parent, Nothing) AndAlso Me.Parent._Type = NodeType.RootNode Then
            'Must be in the network node.
            For i = 1 To 4
                _Amp.Groups(i) = ""
            Next
            _Amp.SendGroups()
        ElseIf Not TreeView Is Nothing Then
            'Get full path of node.
            Dim MyAmp As RCData.IAmp = _Amp
            Dim PathArray() As String = FullPath.Split(New String() {TreeView.PathSeparator}, StringSplitOptions.RemoveEmptyEntries)
            For i = 1 To 4
                If i >= PathArray.Length Then
                    _Amp.Groups(i) = ""
                ElseIf Not Object.Equals(PathArray(i), Nothing) And Not Object.Equals(PathArray(i), MyAmp.Name) Then
                    _Amp.Groups(i) = PathArray(i)
                Else
                    _Amp.Groups(i) = ""
                End If
            Next
            _Amp.SendGroups()
        End If
    End Sub

    Friend Sub UpdateGroupGrouping() Handles _Group.UpdateMyGrouping
        ' Group changes recurse down the subtree. Amp children rewrite their groups, and every
        ' other child goes back through this method, where a source child exits at the type check.
        ' The loop casts each child, so a child that is not a CSpeakerTreeNode throws.
        If _Type <> NodeType.GroupNode Then
            Exit Sub 'Obviously, this node is just an Amp node.
        End If

        Dim N As CSpeakerTreeNode
        For Each N In Nodes
            If N.Type = NodeType.AmpNode Then
                N.UpdateAmpGrouping()
            Else
                N.UpdateGroupGrouping()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Renames the first direct child whose Name equals oldName, refreshes its tooltip, and stops.
    ''' Nested group children are searched as the loop reaches them, and a match inside them does
    ''' not end this loop. Grouping is recomputed only when this node is a group, because only then
    ''' do the descendants' paths carry the new name.
    ''' </summary>
    Friend Sub ChangeInnerNodeName(ByVal oldName As String, ByVal newName As String)
        Dim N As CSpeakerTreeNode
        For Each N In Nodes
            If N.Name = oldName Then
                N.Name = newName
                N.Text = newName
                If N.Type = NodeType.AmpNode Then
                    N.GenerateAmpToolTip()
                ElseIf N.Type = NodeType.SourceNode Then
                    N.GenerateSourceToolTip()
                End If
                If _Type = NodeType.GroupNode Then
                    UpdateGroupGrouping()
                End If
                Exit For
            ElseIf N.Type = NodeType.GroupNode Then
                N.ChangeInnerNodeName(oldName, newName)
            End If
        Next
    End Sub

    'Tool tip for node.
    Public Sub GenerateAmpToolTip()
        ' Iconyx nodes with a parent list one MAC, assembly and serial per column, using Drivers/8
        ' columns. For example, Drivers=16 gives columns 0 and 1. Empty values show "Unknown".
        Try
            Dim tmp As String = ""
            If TypeOf _Amp Is RCData.IIconyx And Not Me.Parent Is Nothing Then
                ' The type test checks the IIconyx interface, but the cast is to the CIconyx
                ' class. If another implementation is passed, the cast throws and the Catch leaves
                ' the previous tooltip in place.
                Dim NotifierThing As RCData.CIconyx = DirectCast(_Amp, RCData.CIconyx)
                tmp &= "Name: " & _Amp.Name & vbCrLf
                tmp &= "Location: " & _Amp.Location & vbCrLf
                If Me.Parent.Name <> "Network" Then 'Don't put MAC address or drivers for an Iconyx on the network... yet.
                    tmp &= "Columns in Array: " & NotifierThing.Drivers / 8 & vbCrLf
                    tmp &= "MAC Address:" & vbCrLf
                    For i As Integer = 0 To (NotifierThing.Drivers / 8) - 1
                        tmp &= "   " & i.ToString & ": "
                        If NotifierThing.MACAddress(CByte(i)) <> "" Then
                            tmp &= NotifierThing.MACAddress(CByte(i))
                        Else
                            tmp &= "Unknown"
                        End If
                        tmp &= vbCrLf
                    Next
                Else
                    tmp &= "MAC Address: " & _Amp.MACAddress(0) & vbCrLf
                End If
                tmp &= "Current Array IP Address: " & _Amp.IPAddress.ToString() & vbCrLf
                tmp &= "Speaker Model: " & _Amp.SpeakerModel & vbCrLf
                tmp &= "Amp Model: " & _Amp.AmpModel & vbCrLf
                If Me.Parent.Name <> "Network" Then 'Don't put MAC address or drivers for an Iconyx on the network... yet.
                    tmp &= "Assembly:" & vbCrLf
                    For i As Integer = 0 To (NotifierThing.Drivers / 8) - 1
                        tmp &= "   " & i.ToString & ": "
                        If NotifierThing.HWVersion(CByte(i)) <> "" Then
                            tmp &= NotifierThing.HWVersion(CByte(i))
                        Else
                            tmp &= "Unknown"
                        End If
                        ' The last entry gets no line break, because the next header starts with
                        ' its own vbCrLf.
                        If i <> (NotifierThing.Drivers / 8) - 1 Then
                            tmp &= vbCrLf
                        End If
                    Next
                    tmp &= vbCrLf & "Serial Number:" & vbCrLf
                    For i As Integer = 0 To (NotifierThing.Drivers / 8) - 1
                        tmp &= "   " & i.ToString & ": "
                        If NotifierThing.SerialNumber(CByte(i)) <> "" Then
                            tmp &= NotifierThing.SerialNumber(CByte(i))
                        Else
                            tmp &= "Unknown"
                        End If
                        If i <> (NotifierThing.Drivers / 8) - 1 Then
                            tmp &= vbCrLf
                        End If
                    Next
                End If
            Else
                ' Non-Iconyx amps, and Iconyx amps without a parent, get single values. The last
                ' line has no trailing break.
                tmp &= "Name: " & _Amp.Name & vbCrLf
                tmp &= "Location: " & _Amp.Location & vbCrLf
                tmp &= "MAC Address: " & _Amp.MACAddress(0) & vbCrLf
                tmp &= "Current IP Address: " & _Amp.IPAddress.ToString() & vbCrLf
                tmp &= "Speaker Model: " & _Amp.SpeakerModel & vbCrLf
                tmp &= "Amp Model: " & _Amp.AmpModel & vbCrLf
                tmp &= "Assembly: "
                If _Amp.HWversion <> "" Then
                    tmp &= _Amp.HWversion
                Else
                    tmp &= "Unknown"
                End If
                tmp &= vbCrLf
                tmp &= "Serial Number: "
                If _Amp.SerialNumber <> "" Then
                    tmp &= _Amp.SerialNumber
                Else
                    tmp &= "Unknown"
                End If
            End If
            ' The tooltip is assigned only after the whole text is built, so any exception keeps
            ' the old tooltip.
            ToolTipText = tmp
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' There is no Try here, so failures such as a Nothing _Amp reach the caller
    ''' (ChangeInnerNodeName).
    ''' </summary>
    Public Sub GenerateSourceToolTip()
        Dim tmp As String = ""
        tmp &= "Name: " & _Amp.Name & vbCrLf
        tmp &= "Location: " & _Amp.Location & vbCrLf
        tmp &= "Description: " & String.Join(" ", _Amp.FetchSysDescr()) & vbCrLf
        tmp &= "Current IP Address: " & _Amp.IPAddress.ToString() & vbCrLf
        tmp &= "MAC Address: " & _Amp.MACAddress(0)
        ToolTipText = tmp
    End Sub

    'System Tune related stuff.
    Private Sub ControlInSysTune(ByVal Controlled As Boolean) Handles _AmpOnNetworkContextMenuStrip.ControlInSysTuneClicked, _GroupNodeContextMenustrip.ControlInSysTuneClicked
        If Object.Equals(TreeView, Nothing) Then
        Else
            ' This compares the exact runtime type name, so a subclass of CSpeakerTreeView would
            ' not match. The GFB handlers use TypeOf instead, which does accept subclasses.
            If TreeView.GetType().ToString().Equals("DALROTO.CSpeakerTreeView") Then
                CType(TreeView, CSpeakerTreeView).RequestNodeControlInSysTune(Me, Controlled)
            End If
        End If
    End Sub

    'Amp Manipulation Methods
    Private Sub _ScannedAmpContextMenuStrip_LEDOnClicked() Handles _ScannedAmpContextMenuStrip.LEDOnClicked
        If Not Object.Equals(_Amp, Nothing) Then
            ' Toggles using the amp's stored LEDOn flag: it sends the opposite command, records
            ' the new state, and relabels the item to offer the next action.
            If (_Amp.LEDOn) Then
                _Amp.SendLEDOff()
                _Amp.LEDOn = False
                _ScannedAmpContextMenuStrip.LEDTestItem.Text = "Turn Wink LED ON"
            Else
                _Amp.SendLEDOn()
                _Amp.LEDOn = True
                _ScannedAmpContextMenuStrip.LEDTestItem.Text = "Turn Wink LED OFF"
            End If
        End If
    End Sub
    Private Sub _ScannedAmpContextMenuStrip_PinkClicked() Handles _ScannedAmpContextMenuStrip.PinkClicked
        If Not Object.Equals(_Amp, Nothing) Then
            ' Runs on the thread pool so the UI thread is not blocked for the routine's duration.
            ' The Unsafe variant does not carry the caller's execution context.
            Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf _Amp.FiveSecondPink, Nothing)
        End If
    End Sub
    Private Sub UpdateMicro() Handles _AmpOnNetworkContextMenuStrip.UpdateMicroClicked, _ScannedAmpContextMenuStrip.UpdateMicro
        ' The check needs a tree and a non-empty first MAC. Because And evaluates both sides, _Amp
        ' must be non-Nothing even when there is no tree.
        If (Not Object.Equals(TreeView, Nothing) And Not Object.Equals(_Amp.MACAddress(0), "")) Then
            If (TreeView.GetType().ToString().Equals("DALROTO.CSpeakerTreeView")) Then
                CType(TreeView, CSpeakerTreeView).RequestNodeMicroUpdate(Me)
            End If
        End If
    End Sub
    Private Sub UpdateDSP() Handles _AmpOnNetworkContextMenuStrip.UpdateClicked, _ScannedAmpContextMenuStrip.UpdateDSP
        ' This has the same preconditions as UpdateMicro, but requests a DSP update.
        If (Not Object.Equals(TreeView, Nothing) And Not Object.Equals(_Amp.MACAddress(0), "")) Then
            If (TreeView.GetType().ToString().Equals("DALROTO.CSpeakerTreeView")) Then
                CType(TreeView, CSpeakerTreeView).RequestNodeDSPUpdate(Me)
            End If
        End If
    End Sub
    Private Sub DeleteGroup() Handles _GroupNodeContextMenustrip.DeleteClicked
        ' Per the DeleteNode note, the node asks the tree view to delete it instead of removing
        ' itself.
        If Not Object.Equals(TreeView, Nothing) Then
            If TreeView.GetType.ToString.Equals("DALROTO.CSpeakerTreeView") Then
                CType(TreeView, CSpeakerTreeView).RequestNodeDelete(Me)
            End If
        End If
    End Sub
    Private Sub DeleteAmp() Handles _AmpOnNetworkContextMenuStrip.DeleteClicked
        ' Same delete request, from the amp menu.
        If Not Object.Equals(TreeView, Nothing) Then
            If TreeView.GetType.ToString.Equals("DALROTO.CSpeakerTreeView") Then
                CType(TreeView, CSpeakerTreeView).RequestNodeDelete(Me)
            End If
        End If
    End Sub
    Private Sub DeleteSource() Handles _SourceOnNetworkContextMenuStrip.DeleteSource
        ' Same delete request, from the source menu.
        If Not Object.Equals(TreeView, Nothing) Then
            If TreeView.GetType.ToString.Equals("DALROTO.CSpeakerTreeView") Then
                CType(TreeView, CSpeakerTreeView).RequestNodeDelete(Me)
            End If
        End If
    End Sub
    Private Sub ImportFromGFB() Handles _AmpOnNetworkContextMenuStrip.ImportFromGFBClicked
        ' True requests an import and False an export. TypeOf accepts CSpeakerTreeView subclasses.
        If TypeOf TreeView Is CSpeakerTreeView Then CType(TreeView, CSpeakerTreeView).RequestNodeGFB(Me, True)
    End Sub
    Private Sub ExportToGFB() Handles _AmpOnNetworkContextMenuStrip.ExportToGFBClicked
        If TypeOf TreeView Is CSpeakerTreeView Then CType(TreeView, CSpeakerTreeView).RequestNodeGFB(Me, False)
    End Sub
    Private Sub Rename() Handles _AmpOnNetworkContextMenuStrip.RenameClicked, _ScannedAmpContextMenuStrip.Renameclicked, _SourceOnNetworkContextMenuStrip.RenameClicked, _ScannedSourceContextMenuStrip.RenameClicked, _GroupNodeContextMenustrip.RenameClicked
        ' TreeNode.BeginEdit throws InvalidOperationException if the TreeView's LabelEdit is off.
        Me.BeginEdit()
    End Sub

    'Only to be used when a node is being added to the treeview.
    Public Function HasMACInTree(ByVal MAC As String) As Boolean
        ' Searches only descendants, depth-first, comparing each amp's first MAC. An empty MAC
        ' never matches, so nodes without a MAC are never reported as duplicates. Group nodes are
        ' skipped by the IAmp test.
        If Object.Equals(MAC, "") Then
            Return False
        Else
            If Nodes.Count > 0 Then
                Dim MyNode As CSpeakerTreeNode
                For Each MyNode In Nodes
                    If Not Object.Equals(MyNode, Nothing) Then
                        If TypeOf MyNode.MyObject Is RCData.IAmp Then
                            If Object.Equals(CType(MyNode.MyObject, RCData.IAmp).MACAddress(0), MAC) Then
                                Return True
                            End If
                        End If
                        If MyNode.Nodes.Count > 0 Then
                            If MyNode.HasMACInTree(MAC) Then
                                Return True
                            End If
                        End If
                    End If
                Next
            End If
            Return False
        End If
    End Function

    ''' <summary>
    ''' Checks each child's own MAC first, then uses HasMACInTree to enter only the one subtree that
    ''' holds the match. It returns True once a node is removed.
    ''' </summary>
    Public Function RemoveNodeByMAC(ByVal MAC As String) As Boolean
        If Object.Equals(MAC, "") Then
            Return False
        Else
            If Nodes.Count > 0 Then
                For I As Integer = 0 To Nodes.Count - 1
                    Dim MyNode As CSpeakerTreeNode = DirectCast(Nodes(I), CSpeakerTreeNode)
                    If TypeOf MyNode.MyObject Is RCData.IAmp Then
                        If DirectCast(MyNode.MyObject, RCData.IAmp).MACAddress(0).Equals(MAC) Then
                            ' Returning straight after Remove matters because the loop bound was
                            ' fixed at Nodes.Count-1 when the loop started. Continuing would index
                            ' past the shortened collection.
                            MyNode.Remove()
                            Return True
                        End If
                    End If
                    If MyNode.Nodes.Count > 0 Then
                        If MyNode.HasMACInTree(MAC) Then
                            Return MyNode.RemoveNodeByMAC(MAC)
                        End If
                    End If
                Next
            End If
            Return False
        End If

    End Function

End Class

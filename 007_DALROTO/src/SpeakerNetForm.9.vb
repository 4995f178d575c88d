Imports System.Threading
Imports System.IO
Imports System.IO.Pipes
Imports System.Collections.ObjectModel
Imports RCData


Partial Public Class SpeakerNetForm
    Inherits Form

#Region "Variables"

    Enum AccessLevel
        DesignerLevel = 1
        OperatorLevel = 2
        SupervisorLevel = 3
    End Enum

    'PIPES STUFF

    Private Delegate Sub AttachSysTuneDelegate(ByVal HandleStr As String)
    Private Delegate Sub AddScannedDevicesDelegate(ByRef NetworkDevices As ICollection(Of CNDevice))
    Public Delegate Sub ViewModeChangedEventHandler(ByVal ModeName As String)

#End Region

#Region " Private Methods "

    Private Sub PowerStatusUpdates(ByRef Item As SystemGroupItem)
        If TypeOf Item Is Amp Then
            Dim tmpAmp As Amp = DirectCast(Item, Amp)
            Dim G As Group

            ' Group slots are walked from the last index down to 1. Each named group recalculates
            ' its status before its LEDs are redrawn.
            For GIndex = tmpAmp.myAmp.Groups.Length - 1 To 1 Step -1
                If Not Object.Equals(tmpAmp.myAmp.Groups(GIndex), Nothing) Or
                   Not Object.Equals(tmpAmp.myAmp.Groups(GIndex), "") Then
                    G = DirectCast(SystemGrouping.Controls(tmpAmp.myAmp.Groups(GIndex)), Group)
                    If Not Object.Equals(G, Nothing) Then
                        G.myGroup.CheckPowerStatus()
                        G.UpdatePowerLEDs()
                    End If
                End If
            Next

            ' The whole system and the "All Loudspeakers" group are refreshed after the amp's own
            ' groups, so their state includes those groups.
            Logic.SpeakerSystem.CheckPowerStatus()
            DirectCast(SystemGrouping.Controls("All Loudspeakers"), Group).UpdatePowerLEDs()
        ElseIf TypeOf Item Is Group Then
            ' A group item refreshes the whole speaker system rather than single groups.
            UpdatePowerLEDs(Logic.SpeakerSystem)
        End If
    End Sub

    Private Sub MuteStatusUpdates(ByRef Item As SystemGroupItem)
        If TypeOf Item Is Amp Then
            Dim tmpAmp As Amp = DirectCast(Item, Amp)
            Dim G As Group

            For GIndex = tmpAmp.myAmp.Groups.Length - 1 To 1 Step -1
                If Not Object.Equals(tmpAmp.myAmp.Groups(GIndex), Nothing) Or
                   Not Object.Equals(tmpAmp.myAmp.Groups(GIndex), "") Then
                    G = DirectCast(SystemGrouping.Controls(tmpAmp.myAmp.Groups(GIndex)), Group)
                    If Not Object.Equals(G, Nothing) Then
                        G.myGroup.CheckAllMuteStatus()
                        G.UpdateMuteLEDs()
                    End If
                End If
            Next

            ' The system mute state is recalculated before the "All Loudspeakers" LEDs read it.
            Logic.SpeakerSystem.CheckAllMuteStatus()

            DirectCast(SystemGrouping.Controls("All Loudspeakers"), Group).UpdateMuteLEDs()
        ElseIf TypeOf Item Is Group Then
            UpdateMuteLEDs(Logic.SpeakerSystem)
        End If
    End Sub

    Private Sub DirtyHandler()
        While True
            ' The numbers match the AccessLevel enum. Designers always get the dirty check, while
            ' Operator and Supervisor get it only when their AutoSave setting is on.
            If Not Engineering And
            (_AccessLevel = 1 Or
             (_AccessLevel = 2 And OperatorDetails.AutoSave) Or
             (_AccessLevel = 3 And SupervisorDetails.AutoSave)) Then

                CType(Logic.SpeakerSystem, IAdjustable).CheckDirty(DirtyTimeout)

            End If
            ' DirtyTimeout is in seconds, so 30 waits 30000 ms. With a value of zero or less, Wait
            ' returns at once and the loop runs without pause.
            Wait(DirtyTimeout * 1000)
        End While
    End Sub

    Private Sub Wait(ByVal theTimeout As Integer)
        If theTimeout > 0 Then
            ' WaitOne returns early when _waitHandle is set. DirtyHandler and AutoNetworkScanLoop
            ' both wait on this AutoResetEvent, and each Set releases only one waiting thread.
            _waitHandle.WaitOne(theTimeout, False)
        End If
    End Sub

    Private Sub ControlInSysTune_ItemClicked(ByRef Item As SystemGroupItem, ByVal ControlThisItem As Boolean)
        ' Checks on the previously controlled amp and group are cleared first, so at most one item
        ' carries the SysTune check.
        If Not Object.Equals(SysTuneEQForm._AmpControl, Nothing) Then
            SystemView.ToggleSysTuneControlCheck(SysTuneEQForm._AmpControl.myAmp, False)
        End If
        If Not Object.Equals(SysTuneEQForm._GroupControl, Nothing) Then
            SystemView.ToggleSysTuneControlCheck(SysTuneEQForm._GroupControl.myGroup, False)
        End If

        If ControlThisItem Then
            SysTuneEQForm.SetNewControl(Item)
            SystemView.ToggleSysTuneControlCheck(Item.MyObject, True)
        Else
            SysTuneEQForm.SetNewControl(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Runs when a second instance is launched. An argument like "-attach=1234" passes "1234" on to
    ''' AttachSysTune.
    ''' </summary>
    Private Sub NextHandler(ByVal sender As Object, ByVal e As ApplicationServices.StartupNextInstanceEventArgs)
        Dim commandLineArgs As ReadOnlyCollection(Of String) = e.CommandLine
        If commandLineArgs.Count > 0 Then
            Dim varStart = "-attach="
            For Each arg As String In commandLineArgs
                If arg.StartsWith(varStart) Then
                    Dim HandleStr As String = arg.Remove(0, varStart.Length)
                    AttachSysTune(HandleStr)
                End If
            Next
        End If
    End Sub

    Private Sub CheckPipe()
        Thread.CurrentThread.Name = "Pipe Check Thread"
        Dim cmdStart = "-attach="

        While PipesRunning
            Try
                MainPipe.WaitForConnection()

            Catch ex As Exception
                ' A failed wait discards the server stream and creates a new one under the same
                ' pipe name, so clients can still reach it on the next loop.
                MainPipe.Close()
                MainPipe = New NamedPipeServerStream("DALROTO", PipeDirection.InOut)

            End Try

            ' A new StreamReader wraps the pipe on every pass, and ReadLine blocks until the
            ' client sends a line. Nothing is returned once the client has disconnected, which
            ' leads to the poll wait below.
            While PipesRunning And MainPipe.IsConnected
                Dim reader As New System.IO.StreamReader(MainPipe)

                If reader.EndOfStream Then
                    Dim Placeholder = ""
                End If
                Dim line As String = Nothing
                Try
                    line = reader.ReadLine
                Catch

                End Try


                If Not Object.Equals(line, Nothing) Then
                    If line.StartsWith(cmdStart) Then
                        Dim HandleStr As String = line.Remove(0, cmdStart.Length)
                        AttachSysTune(HandleStr)

                        ' The writer is left undisposed because disposing a StreamWriter closes
                        ' the stream it wraps, which would end the pipe connection. AutoFlush
                        ' sends the reply at once, so the client gets SysTuneOutString as the
                        ' answer to its attach line.
                        Dim writer As New System.IO.StreamWriter(MainPipe)
                        writer.AutoFlush = True
                        writer.WriteLine(SysTuneOutString)
                    End If
                Else
                    'Wait PipePollPeriod until the next pipe check
                    _pipesWaitHandle.WaitOne(PipePollPeriod, False)
                End If
            End While
        End While
    End Sub

    Private Sub GroupSelectedItems()
        'GROUPING STATES:
        'Highlighted items in tree view
        'Highlighted items in SS Grouping

        'Make sure nothing higher can be in the group that is being created.
        'If too high a group is selected, exit and return to original state
        For Each S As SystemGroupItem In SystemGrouping.SelectedItem
            ' Every selected item is checked before anything changes, so a rejected selection
            ' exits with no group created and no item moved. Amps pass without any check.
            Select Case True
                Case TypeOf S Is Amp
                Case TypeOf S Is Group
                    If S Is SystemGrouping.Controls("All Loudspeakers") Then
                        MsgBox("You cannot group the 'All Loudspeakers' group. Please deselect and try again.", MsgBoxStyle.MsgBoxSetForeground)
                        Exit Sub
                    End If
                    ' A depth above 3 is rejected, so no group gains a fifth level.
                    If Logic.SpeakerSystem.GetLeafDepth(DirectCast(S, Group).myGroup) > 3 Then        '3 is the max allowable depth.
                        MsgBox("The group '" & S.Name & "' cannot be grouped because it is already 4 levels deep. Please regroup or deselect and try again.", MsgBoxStyle.MsgBoxSetForeground)
                        Exit Sub
                    End If
                Case TypeOf S Is Source
                    'The presence of any sources exits this sub
                    MsgBox("You cannot group sources. Please deselect and try again.", MsgBoxStyle.MsgBoxSetForeground)
                    Exit Sub
            End Select
        Next

        Dim NewGroupNodeName As String = AddNewGroup(False)
        Dim NewGroupCtl As Group = DirectCast(SystemGrouping.Controls(NewGroupNodeName), Group)
        Dim NewGroupTNode As CSpeakerTreeNode = DirectCast(SystemView.Nodes.Find(NewGroupNodeName, True)(0), CSpeakerTreeNode)
        Dim TNode As CSpeakerTreeNode

        ' Layout stays suspended while nodes are moved and resumes only after the last one.
        SystemView.SuspendLayout()
        For Each S As SystemGroupItem In SystemGrouping.SelectedItem
            'item is group or source.

            '2. Remove from G's group? 
            Logic.SpeakerSystem.DelFromGroup(S.MyObject)
            NewGroupCtl.myGroup.AddToGroup(S.MyObject)

            '3. Move the object in RHSysTree. i.e. Delete old tree node and instantiate new tree node


            TNode = DirectCast(SystemView.Nodes.Find(S.Name, True)(0), CSpeakerTreeNode)
            TNode.Remove()
            NewGroupTNode.Nodes.Add(TNode)
            MoveObjToGroup(S.MyObject.Name,
                           NewGroupNodeName,
                           {"Speaker System", NewGroupNodeName, S.MyObject.Name},
                           True)
        Next
        SystemView.ResumeLayout()

        NewGroupCtl.ExpandAll()

    End Sub

    ''' <summary>
    ''' Performs a network discovery scan
    ''' </summary>
    Private Sub AutoNetworkScanLoop()
        While True
            ' A new scan starts only when no scan is running, and attempts are spaced 1000 ms
            ' apart.
            If Not scanningNetwork Then
                AutoNetworkScan()
            End If

            ' Stick around for a while before the next scanning attempt
            Wait(1000)
        End While
    End Sub

    Private Sub SystemView_MovedObjToNewGroup(ByVal ObjName As String, ByVal GroupName As String, ByVal TreePath As String()) Handles SystemView.MovedObjToNewGroup
        MoveObjToGroup(ObjName, GroupName, TreePath, True)
    End Sub

    Private Sub SystemGrouping_MovedObjToNewGroup(ByVal ObjName As String, ByVal GroupName As String, ByVal TreePath As String()) Handles SystemGrouping.MovedObjToNewGroup
        MoveObjToGroup(ObjName, GroupName, TreePath, True)
    End Sub

    Private Sub ScanAndBuildStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ScanAndBuildStripButton.Click
        ScanAndBuildICArrays()
    End Sub

#End Region

End Class


#Region "User Interaction"

#Region "System Tray Interaction"

Partial Public Class SpeakerNetForm

    ' Expose a notify icon that can be used in the icon tray when minimized
    ' When the minimize event fires, hide the form and show the notify item

    Private Sub SysTrayIcon_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SysTrayIcon.MouseDoubleClick
        ' Show the form again when the notify item is double clicked
        Visible = True
        BringToFront()

        ' Restoring from minimized also brings back the taskbar button that Resize may have
        ' hidden.
        If WindowState = FormWindowState.Minimized Then
            WindowState = FormWindowState.Normal
            ShowInTaskbar = True
        End If
    End Sub

    Private Sub SpeakerNetForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Minimizing hides the taskbar button only when the preference is set.
        If WindowState.Equals(FormWindowState.Minimized) Then
            ' Hide from task bar
            ShowInTaskbar = Not MainPreferences.MinimizeToSysTray
        End If
    End Sub

End Class

#End Region

#Region "Error Reporting Menu Items"


Partial Public Class SpeakerNetForm

    ''' <summary>
    ''' Handler for the throw exception menu item
    ''' </summary>
    ''' <param name="sender">Not used</param>
    ''' <param name="e">Not used</param>
    Private Sub ThrowExceptionMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ThrowExceptionMenuItem.Click
        If Debugger.IsAttached Then
            ' With a debugger attached, the unhandled-exception handler is called directly so the
            ' error report path runs without the debugger stopping on the throw.
            Dim appEventArgs As New ApplicationServices.UnhandledExceptionEventArgs(True, New Exception("Here is a test exception being thrown."))
            My.Application.MyApplication_UnhandledException(Nothing, appEventArgs)
        Else
            Throw New Exception("Here is a test exception being thrown.")
        End If
    End Sub

End Class


#End Region


#Region "Browser Opening-Required Menu Items"


Partial Public Class SpeakerNetForm

    Private Sub DALROTOOnlineHelpMenuItem_Click(sender As Object, e As EventArgs) Handles DALROTOOnlineHelpMenuItem.Click
        Process.Start("http://wiki.example")
    End Sub

End Class


#End Region


#Region "Network Discovery Item"


Partial Public Class SpeakerNetForm

    ''' <summary>
    ''' Handles a request to view the network discovery dialog
    ''' </summary>
    ''' <param name="sender">Not used</param>
    ''' <param name="e">Not used</param>
    Private Sub NetworkDiscoveryItem_Click(sender As Object, e As EventArgs) Handles NetworkDiscoveryItem.Click
        ' A visible discovery window is restored and focused rather than duplicated. A hidden or
        ' closed one is replaced with a fresh window.
        If networkDiscovery IsNot Nothing AndAlso networkDiscovery.Visible Then
            If networkDiscovery.WindowState = FormWindowState.Minimized Then
                networkDiscovery.WindowState = FormWindowState.Normal
            End If
            networkDiscovery.Select()
        Else
            networkDiscovery = New NetworkDiscovery(Logic)
            ' The adapter name list is indexed by the current AdapterID, so the name and IP shown
            ' belong to the same adapter.
            networkDiscovery.nicName.Text = Logic.CommController.GetDiscoAdapterNames()(Logic.CommController.AdapterID)
            networkDiscovery.ipAddress.Text = Logic.CommController.GetAdapterIP(Logic.CommController.AdapterID)
            networkDiscovery.Show()
        End If
    End Sub

End Class


#End Region


#Region "Non-Engineering Dialog-Required Menu Items"


Partial Public Class SpeakerNetForm

    Private Sub PassBridgeTesterMenuItem_Click(sender As Object, e As EventArgs) Handles PassBridgeTesterMenuItem.Click
        MsgBox("Not finished yet!")
    End Sub

    Private Sub UpdateFirmwareMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateFirmwareMenuItem.Click
        Dim firmFetch = New FirmwareFetcher()
        Dim duProgress = New DownUpProgress()
        duProgress.Text = "Syncing your firmware repository..."
        ' DoWork is attached before the worker starts so the fetch runs on it. ShowDialog blocks
        ' until the progress dialog closes, and only then is the handler removed.
        AddHandler duProgress.worker.DoWork, AddressOf firmFetch.Fetch
        duProgress.worker.RunWorkerAsync()
        duProgress.ShowDialog(Me)
        RemoveHandler duProgress.worker.DoWork, AddressOf firmFetch.Fetch
    End Sub

    Private Sub RS485MenuItem_Click(sender As Object, e As EventArgs) Handles RS485MenuItem.Click
        Dim rs485Dialog As New ManageRS485(Logic)
        rs485Dialog.ShowDialog(Me)
    End Sub

    Private Sub DALROTOManualItem_Click(sender As Object, e As EventArgs) Handles DALROTOManualItem.Click
        ' The manual is expected beside the executable, and Process.Start opens it in the default
        ' PDF viewer.
        Dim manualFilePath As String = Application.StartupPath & "\UM_All.pdf"
        If File.Exists(manualFilePath) Then
            Process.Start(manualFilePath)
        Else
            MsgBox("Unable to open manual." & vbCrLf & _
                   "File does not exist: " & manualFilePath)
        End If
    End Sub

    Private Sub ICRManualItem_Click(sender As Object, e As EventArgs) Handles ICRManualItem.Click
        Dim manualFilePath As String = Application.StartupPath & "\UM_Iconyx-II.pdf"
        If File.Exists(manualFilePath) Then
            Process.Start(manualFilePath)
        Else
            MsgBox("Unable to open manual." & vbCrLf & _
                   "File does not exist: " & manualFilePath)
        End If
    End Sub

    Private Sub ICLiveRManualItem_Click(sender As Object, e As EventArgs) Handles ICLiveRManualItem.Click
        Dim manualFilePath As String = Application.StartupPath & "\UM-ICLive.pdf"
        If File.Exists(manualFilePath) Then
            Process.Start(manualFilePath)
        Else
            MsgBox("Unable to open manual." & vbCrLf & _
                   "File does not exist: " & manualFilePath)
        End If
    End Sub

    Private Sub ICLFRManualItem_Click(sender As Object, e As EventArgs) Handles ICLFRManualItem.Click
        Dim manualFilePath As String = Application.StartupPath & "\UM-ICLive-Fixed.pdf"
        If File.Exists(manualFilePath) Then
            Process.Start(manualFilePath)
        Else
            MsgBox("Unable to open manual." & vbCrLf & _
                   "File does not exist: " & manualFilePath)
        End If
    End Sub

    Private Sub ICSquaredRManualItem_Click(sender As Object, e As EventArgs) Handles ICSquaredRManualItem.Click
        Dim manualFilePath As String = Application.StartupPath & "\UM-IC².pdf"
        If File.Exists(manualFilePath) Then
            Process.Start(manualFilePath)
        Else
            MsgBox("Unable to open manual." & vbCrLf & _
                   "File does not exist: " & manualFilePath)
        End If
    End Sub

    Private Sub CalriLixErrorCodesMenuItem_Click(sender As Object, e As EventArgs) Handles CalriLixErrorCodesMenuItem.Click
        Dim calriLixMatrix As String = Application.StartupPath & "\CalriLix Error Codes.pdf"
        If File.Exists(calriLixMatrix) Then
            Process.Start(calriLixMatrix)
        Else
            MsgBox("Unable to open file." & vbCrLf & _
                   "File does not exist: " & calriLixMatrix)
        End If
    End Sub

    Private Sub SendErrorReportsMenuItem_Click(sender As Object, e As EventArgs) Handles SendErrorReportsMenuItem.Click
        Dim bugzDialog As New SendBugReports()
        bugzDialog.ShowDialog(Me)
    End Sub

End Class


#End Region


#End Region

Imports System.Threading

''' <summary>
''' Lists discovered devices keyed by MAC, refreshing through a pool-thread fetch and a UI-thread
''' update. It opens ManageIPDialog to change a device's addresses.
''' </summary>
Public Class NetworkDiscovery

    Private logic As RCData.BusinessLogic
    Private lvwColumnSorter As New ListViewColumnSorter()
    Private WithEvents ipManager As ManageIPDialog

    ' <MAC Address, SNMPValue[]>
    Private deviceData As New Dictionary(Of String, Object()())
    ''' <summary>
    ''' Per-MAC baseline error count; -1 means none has been read yet.
    ''' </summary>
    Private deviceErrors As New Dictionary(Of String, Integer)
    Private _waitHandle As New AutoResetEvent(False)


    Public Sub New(ByRef setLogic As RCData.BusinessLogic)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        logic = setLogic


        ' Add this line of code
        DevicesView.ListViewItemSorter = lvwColumnSorter

        'Initialize the column sorter for sorting devices
        lvwColumnSorter.SortColumn = 2
        lvwColumnSorter.Order = SortOrder.Ascending
        ' Column 2 is the MAC column; its caption gets the arrow matching the initial ascending
        ' order.
        DevicesView.Columns(2).Text += " ▲"

        'Add images to view
        DevicesView.SmallImageList = New ImageList
        DevicesView.SmallImageList.Images.Add("online", My.Resources.online_disco)
        DevicesView.SmallImageList.Images.Add("offline", My.Resources.offline_disco)

    End Sub

    Private Sub RefreshTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        'restart the timer after the thing refreshes
        RefreshTimer.Stop()
        ' The timer stays stopped while the fetch runs on a pool thread. Only the end of
        ' UpdatePage, or of a failed fetch, starts it again, so timer ticks never start a second
        ' fetch while one is pending.
        ThreadPool.UnsafeQueueUserWorkItem(AddressOf FetchData, Nothing)
    End Sub
    ''' <summary>
    ''' Runs on a pool thread. It reads every device into deviceData and deviceErrors, then hands
    ''' off to UpdatePage. Any exception is swallowed, and the cursor and timer come back as after
    ''' a good fetch.
    ''' </summary>
    Private Sub FetchData()
        Try
            Dim devices = CType(logic.CommController.GetDevices(), List(Of RCData.CNDevice))
            'Pull all data
            'GetSNMPBulk does pulls for the same array number at the same time
            'Therefore, follow this scheme to combine data pulls on the same column
            Dim deviceSNMP As String() = New String() {"1.3.6.1.2.1.1.5.0", _
                                                       "1.3.6.1.2.1.1.1.0", _
                                                       "1.3.6.1.4.1.2680.1.1.9.2.1.0", _
                                                       "1.3.6.1.4.1.2680.1.1.3.4.0", _
                                                       "1.3.6.1.4.1.2680.1.1.3.3.0"}

            For Each theDevice As RCData.CNDevice In devices
                Dim theAge As Integer = logic.CommController.DeviceAge(theDevice.MAC)

                Dim retVal()() As Object = Nothing
                ' -1 marks an error count that could not be read. Offline devices keep this value.
                Dim theErrors As Integer = -1

                ' Offline devices skip SNMP, so their entry is stored as Nothing and UpdatePage
                ' shows "Timeout".
                If logic.CommController.DeviceOnline(theDevice.MAC) Then
                    logic.CommController.GetSNMPBulk(theDevice.IP, deviceSNMP, retVal)

                    If logic.CommController.GetSNMPInt(theDevice.IP, "1.3.6.1.4.1.2680.1.1.3.4.0", theErrors) = False Then
                        theErrors = -1
                    End If

                    If retVal IsNot Nothing Then
                        ' Rows of retVal follow the order of deviceSNMP, with column 1 holding the
                        ' value. UpdatePage reads row 0 as name, 1 as description, 2 as startup
                        ' IP, 3 as error count and 4 as error code. The separately read count
                        ' fills row 3 only when the bulk pull left it empty and the count is
                        ' positive.
                        If retVal(3)(1) = Nothing And theErrors > 0 Then
                            retVal(3)(1) = theErrors
                        End If
                    End If
                End If

                If deviceData.ContainsKey(theDevice.MAC) Then
                    deviceData(theDevice.MAC) = retVal
                Else
                    deviceData.Add(theDevice.MAC, retVal)
                End If


                ' The first reading per MAC becomes the baseline that the Errors column subtracts
                ' from. A -1 baseline (count unreadable) is replaced by the first real reading,
                ' and later readings never move it. For example, with a baseline of 12 and a
                ' device that now reports 15, the column shows 3.
                If deviceErrors.ContainsKey(theDevice.MAC) = False Then
                    deviceErrors.Add(theDevice.MAC, theErrors)
                    'If we have no error count from before and now have one, set the base counter
                ElseIf deviceErrors(theDevice.MAC) < 0 And theErrors >= 0 Then
                    deviceErrors(theDevice.MAC) = theErrors
                End If
            Next 'for each thedevice in devices

            UpdatePage()
        Catch
            Try
                Me.Invoke(New MethodInvoker(Sub()
                                                Me.Cursor = Cursors.Default
                                                RefreshTimer.Start()
                                            End Sub))
            Catch
                ' The window is closed: nothing to refresh.
            End Try
        End Try
    End Sub
    Private Sub UpdatePage()
        'Data fetched, now references deviceData to fill up the rows.
        If Me.InvokeRequired Then
            ' FetchData calls this from a pool thread. Invoke runs it on the UI thread and blocks
            ' the worker until it returns.
            Me.Invoke(New MethodInvoker(AddressOf UpdatePage))
        Else

            'Adds new ones to the devicesView
            For Each theMAC As String In deviceData.Keys
                Dim theAge = logic.CommController.DeviceAge(theMAC)
                Dim queryData()() As Object = deviceData(theMAC)
                Dim ipAddress As String = logic.CommController.GetDeviceIP(theMAC)

                If DevicesView.Items.ContainsKey(theMAC) Then
                    'Already exists, need to update

                    Dim theItem As ListViewItem = DevicesView.Items(theMAC)


                    If logic.CommController.DeviceOnline(theMAC) Then
                        If theItem.ImageKey <> "online" Then theItem.ImageKey = "online"
                    Else
                        If theItem.ImageKey <> "offline" Then theItem.ImageKey = "offline"
                    End If

                    theItem.SubItems(1).Text = theAge.ToString

                    If theItem.SubItems(3).Text <> ipAddress Then theItem.SubItems(3).Text = ipAddress

                    If queryData Is Nothing Then
                        ' When the device gave no data, all five SNMP columns read "Timeout".
                        If theItem.SubItems(4).Text <> "Timeout" Or theItem.SubItems(5).Text <> "Timeout" Or theItem.SubItems(6).Text <> "Timeout" Then
                            theItem.SubItems(4).Text = "Timeout"
                            theItem.SubItems(5).Text = "Timeout"
                            theItem.SubItems(6).Text = "Timeout"
                            theItem.SubItems(7).Text = "Timeout"
                            theItem.SubItems(8).Text = "Timeout"
                        End If
                    Else
                        Dim theDeviceName As String = queryData(0)(1)
                        If theDeviceName Is Nothing Then
                            theItem.SubItems(4).Text = "Timeout"
                        Else
                            If theItem.SubItems(4).Text <> theDeviceName Then
                                theItem.SubItems(4).Text = theDeviceName
                            End If
                        End If

                        Dim theDescription As Object = queryData(1)(1)
                        If theDescription Is Nothing Then
                            theItem.SubItems(5).Text = "Timeout"
                        Else
                            If theItem.SubItems(5).Text <> theDescription Then
                                theItem.SubItems(5).Text = theDescription
                            End If
                        End If

                        Dim theBootIP As String = queryData(2)(1)
                        If theBootIP Is Nothing Then
                            theItem.SubItems(6).Text = "Timeout"
                        Else
                            If theItem.SubItems(6).Text <> theBootIP Then
                                theItem.SubItems(6).Text = theBootIP
                            End If
                        End If

                        Dim theErrorCount As String = queryData(3)(1)
                        If theErrorCount Is Nothing Then
                            theItem.SubItems(7).Text = "Timeout"
                        Else
                            ' With a baseline of -1 this branch is skipped, and the column keeps
                            ' its previous text.
                            If deviceErrors(theMAC) >= 0 Then 'To prevent race conditions while resetting error count
                                Dim tmp As Integer = -1
                                ' Non-numeric text such as "Timeout" is first replaced by "0". The
                                ' difference only appears on the next refresh.
                                If Integer.TryParse(theItem.SubItems(7).Text, tmp) = False Then
                                    theItem.SubItems(7).Text = "0"
                                Else
                                    If theItem.SubItems(7).Text <> Integer.Parse(theErrorCount) - deviceErrors(theMAC) Then
                                        theItem.SubItems(7).Text = Integer.Parse(theErrorCount) - deviceErrors(theMAC)
                                    End If

                                End If
                            End If
                        End If

                        Dim theErrorCode As String = queryData(4)(1)
                        If theErrorCode Is Nothing Then
                            theItem.SubItems(8).Text = "Timeout"
                        Else
                            ' The error code is shown only while the Errors column holds a nonzero
                            ' count; otherwise it shows "--". Only the low byte is kept, so 513
                            ' Mod 256 = 1.
                            If theItem.SubItems(7).Text <> "Timeout" And theItem.SubItems(7).Text <> "0" Then
                                Dim tmp As Integer = -1
                                If Integer.TryParse(theItem.SubItems(8).Text, tmp) = False Then
                                    theItem.SubItems(8).Text = Integer.Parse(theErrorCode) Mod 256
                                Else
                                    If theItem.SubItems(8).Text <> Integer.Parse(theErrorCode) Mod 256 Then
                                        theItem.SubItems(8).Text = Integer.Parse(theErrorCode) Mod 256
                                    End If
                                End If
                            Else
                                If theItem.SubItems(8).Text <> "--" Then
                                    theItem.SubItems(8).Text = "--"
                                End If
                            End If
                        End If
                    End If
                Else
                    'there are the items that are not in the devices view

                    'Add device to view
                    Dim newItem As ListViewItem

                    If logic.CommController.DeviceOnline(theMAC) Then
                        newItem = New ListViewItem("", "online")
                    Else
                        newItem = New ListViewItem("", "offline")
                    End If
                    ' SubItem order must match the column order: 1 age, 2 MAC, 3 IP, 4 name, 5
                    ' description, 6 startup IP, 7 errors, 8 error code. The click handlers read
                    ' 2, 3 and 6.
                    newItem.SubItems.Add(theAge.ToString())
                    newItem.SubItems.Add(theMAC)
                    newItem.SubItems.Add(ipAddress)

                    If queryData Is Nothing Then
                        'This is nothing, because the device isn't connected
                        newItem.SubItems.Add("Timeout")
                        newItem.SubItems.Add("Timeout")
                        newItem.SubItems.Add("Timeout")
                        newItem.SubItems.Add("Timeout") 'Error
                        newItem.SubItems.Add("Timeout") 'Error Type
                    Else
                        Dim theDeviceName As String = queryData(0)(1)
                        If theDeviceName Is Nothing Then
                            newItem.SubItems.Add("Timeout")
                        Else
                            newItem.SubItems.Add(theDeviceName)
                        End If

                        Dim theDescription = queryData(1)(1)
                        If theDescription Is Nothing Then
                            newItem.SubItems.Add("Timeout")
                        Else
                            newItem.SubItems.Add(theDescription)
                        End If

                        Dim theBootIP As String = queryData(2)(1)
                        If theBootIP Is Nothing Then
                            newItem.SubItems.Add("Timeout")
                        Else
                            newItem.SubItems.Add(theBootIP)
                        End If

                        Dim theErrorCount As String = queryData(3)(1)
                        If theErrorCount Is Nothing Then
                            newItem.SubItems.Add("Timeout")
                        Else
                            ' New rows start at "0" and "--". Real counts and codes are filled in
                            ' on later refreshes.
                            newItem.SubItems.Add("0") '<- Cooresponds to errorCountColumn
                        End If

                        Dim theErrorCode As String = queryData(4)(1)
                        If theErrorCode Is Nothing Then
                            newItem.SubItems.Add("Timeout")
                        Else
                            newItem.SubItems.Add("--") '<- Cooresponds to errorCodeColumn
                        End If

                    End If 'querydata nothing

                    ' The MAC is the item key; ContainsKey and Items(theMAC) above find rows by
                    ' it.
                    newItem.Name = theMAC
                    DevicesView.Items.Add(newItem)

                End If 'devicesview contains mac

            Next 'each mac in deviceData

            ' The adapter IP label is rewritten only when it differs.
            If ipAddress.Text <> logic.CommController.GetAdapterIP(logic.CommController.AdapterID) Then
                ipAddress.Text = logic.CommController.GetAdapterIP(logic.CommController.AdapterID)
            End If

            ' Reset the mouse cursor
            Me.Cursor = Cursors.Default

            RefreshTimer.Start()
        End If

    End Sub

    ''' <summary>
    ''' Sorts the listview by the clicked column
    ''' </summary>
    Private Sub DevicesView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles DevicesView.ColumnClick

        ' Reset the column caption and make the strings a little nicer
        For i As Integer = 0 To (DevicesView.Columns.Count - 1) Step 1
            ' Tag holds the plain caption, so this strips any sort arrow before a new one is
            ' appended.
            DevicesView.Columns(i).Text = DevicesView.Columns(i).Tag
        Next i

        ' Determine whether the column is the same as the last column clicked.
        If e.Column = lvwColumnSorter.SortColumn Then
            ' Reverse the current sort direction for this column.
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
                DevicesView.Columns(lvwColumnSorter.SortColumn).Text += " ▼"
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
                DevicesView.Columns(lvwColumnSorter.SortColumn).Text += " ▲"
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
            DevicesView.Columns(lvwColumnSorter.SortColumn).Text += " ▲"
        End If

        ' Perform the sort with these new sort options.
        DevicesView.Sort()

    End Sub

    Private Sub DevicesView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DevicesView.DoubleClick
        If DevicesView.SelectedItems.Count = 0 Then Exit Sub

        Dim theItem As ListViewItem = DevicesView.SelectedItems(0)
        ManageIP(theItem.SubItems(2).Text, theItem.SubItems(3).Text, theItem.SubItems(6).Text)
    End Sub

    Private Sub DevicesView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DevicesView.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right And DevicesView.SelectedItems.Count <> 0 Then
            Dim theItem As ListViewItem = DevicesView.SelectedItems(0)
            ManageIP(theItem.SubItems(2).Text, theItem.SubItems(3).Text, theItem.SubItems(6).Text)
        End If
    End Sub

    Private Sub ManageIP(ByVal deviceMAC As String, ByVal deviceIP As String, ByVal startupIP As String)
        ' Assigning the WithEvents field wires the new dialog's events to the handlers below. They
        ' fire while ShowDialog is still open.
        ipManager = New ManageIPDialog(deviceMAC, deviceIP, startupIP)
        ipManager.ShowDialog(Me)
        ipManager.Dispose()
    End Sub

    ''' <summary> Sets the current IP. (Basically changes the networking card settings of the DALROTO Controller) </summary>
    ''' <param name="macAddress"> The MAC address of the device </param>
    ''' <param name="ipAddress"> The IP to set the device to. </param>
    Private Sub SetCurrentIP(ByVal macAddress As String, ByVal ipAddress As String) Handles ipManager.SetCurrentIP
        'Disable updating until the settings are changed
        ipManager.CurrentIPBox.Enabled = False
        ipManager.StartupIPBox.Enabled = False

        ' The dialog's IP boxes stay disabled for the whole set-and-verify sequence, including the
        ' 1000 ms wait.
        logic.CommController.SetDeviceIP(macAddress, ipAddress)
        Wait(1000) 'Supposedly this is needed, but maybe not
        Dim newIP As String = logic.CommController.GetDeviceIP(macAddress)

        ' Success is judged by reading the address back after the wait, not by the set call.
        If ipAddress.Equals(newIP) Then
            ipManager.CurrentIP.Text = ipAddress
            ipManager.StatusLabel.Text = "Current IP Set."
        Else
            ipManager.StatusLabel.Text = "Current IP Failed to Set."
        End If

        ipManager.CurrentIPBox.Enabled = True
        ipManager.StartupIPBox.Enabled = True
    End Sub

    Private Sub SetStartupIP(ByVal ipAddress As String, ByVal startupIPAddress As String) Handles ipManager.SetStartupIP
        'Disable updating until the settings are changed
        ipManager.CurrentIPBox.Enabled = False
        ipManager.StartupIPBox.Enabled = False

        logic.CommController.SetSNMPIP(ipAddress, "1.3.6.1.4.1.2680.1.1.9.2.1.0", startupIPAddress)
        ' Polls every 5 ms until the SNMP set queue drains, then waits 500 ms more before reading
        ' the value back to check it.
        While logic.CommController.SetSNMPQueueEmpty() = False
            Me.Wait(5)
        End While
        Wait(500)

        Dim newAddress As String = ""
        logic.CommController.GetSNMPIP(ipAddress, "1.3.6.1.4.1.2680.1.1.9.2.1.0", newAddress)

        ' The save-config write is sent only when the read-back matches the requested address.
        If startupIPAddress.Equals(newAddress) Then
            ipManager.StartupIP.Text = startupIPAddress
            If startupIPAddress <> "0.0.0.0" Then
                ipManager.StatusLabel.Text = "Startup IP Set."
            Else
                ipManager.StatusLabel.Text = "Startup IP Reset."
            End If

            'Must navigate to "Save Config" to have config file save for StartupIP effect
            logic.CommController.SetSNMPInt(ipAddress, "1.3.6.1.4.1.2680.1.1.2.8.0", 1)
            While logic.CommController.SetSNMPQueueEmpty() = False
                Me.Wait(5)
            End While
        Else
            If startupIPAddress <> "0.0.0.0" Then
                ipManager.StatusLabel.Text = "Error setting Startup IP."
            Else
                ipManager.StatusLabel.Text = "Error resetting Startup IP."
            End If
        End If

        ipManager.CurrentIPBox.Enabled = True
        ipManager.StartupIPBox.Enabled = True
    End Sub

    Private Sub ResetStartupIP(ByVal ipAddress As String) Handles ipManager.ResetStartupIP
        SetStartupIP(ipAddress, "0.0.0.0")
    End Sub
    ''' <summary>
    ''' Nothing here signals _waitHandle, so WaitOne simply blocks the calling thread for the
    ''' timeout. A zero or negative timeout returns at once.
    ''' </summary>
    Private Sub Wait(theTimeOut As Integer)
        If theTimeOut > 0 Then _waitHandle.WaitOne(theTimeOut, False)
    End Sub

    Private Sub NetworkDiscovery_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        RefreshTimer.Stop()
    End Sub

    Private Sub NetworkDiscovery_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Polling starts only once the form is shown, so the window handle that Invoke needs
        ' already exists.
        RefreshTimer.Start()
    End Sub

    Private Sub NetworkConnectionsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetworkConnectionsItem.Click
        ' Opens the Windows Network Connections control panel.
        Process.Start("ncpa.cpl")
    End Sub

    Private Sub ResetIPsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetIPsItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' A stopped timer means a fetch is still running; its UpdatePage starts the timer again.
        Dim fetchRunning As Boolean = Not RefreshTimer.Enabled
        RefreshTimer.Stop()

        Try
            ' One exception ends the loop, so devices after the failing one keep their address.
            For Each theDevice As RCData.CNDevice In logic.CommController.GetDevices()
                logic.CommController.SetDeviceIP(theDevice.MAC, "0.0.0.0")
            Next
        Catch
            MsgBox("There was an error resetting all IPs.")
        End Try

        ' Calling the tick handler queues a fetch at once, unless one is still running, so two
        ' fetches never write deviceData together. UpdatePage restores the cursor and restarts
        ' the timer.
        If Not fetchRunning Then RefreshTimer_Tick(Nothing, Nothing)
    End Sub

    Private Sub SetAllStaticItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetAllStaticItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim fetchRunning As Boolean = Not RefreshTimer.Enabled
        RefreshTimer.Stop()

        'For Now we are setting Static IP in CNControl as any static IP on the Net
        Try
            For Each theDevice As RCData.CNDevice In logic.CommController.GetDevices()
                ' Each device's startup IP is set to its current IP, addressed by that same IP.
                logic.CommController.SetSNMPIP(theDevice.IP, "1.3.6.1.4.1.2680.1.1.9.2.1.0", theDevice.IP)
            Next
        Catch
            MsgBox("There was an error setting all IPs static.")
        End Try

        If Not fetchRunning Then RefreshTimer_Tick(Nothing, Nothing)
    End Sub

    Private Sub ResetAllStaticItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetAllStaticItem.Click
        Me.Cursor = Cursors.WaitCursor
        Dim fetchRunning As Boolean = Not RefreshTimer.Enabled
        RefreshTimer.Stop()

        Try
            For Each theDevice As RCData.CNDevice In logic.CommController.GetDevices()
                logic.CommController.SetSNMPIP(theDevice.IP, "1.3.6.1.4.1.2680.1.1.9.2.1.0", "0.0.0.0")
            Next
        Catch
            MsgBox("There was an error resetting all startup IPs.")
        End Try

        If Not fetchRunning Then RefreshTimer_Tick(Nothing, Nothing)
    End Sub

End Class

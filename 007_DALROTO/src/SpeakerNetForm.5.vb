Imports RCData.BusinessLogic
Imports RCData
Imports System.Math
Imports System.Threading
Imports System.Threading.Thread

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form


#Region "Private"

    Private Sub LogIconyxRegs(state As Object)
        ' state must be an IGroup. This cast runs before any Try, so a wrong type is not caught
        ' here.
        Dim maxSize As RCData.IGroup = state
        Dim max As Integer = maxSize.ObjectCount
        For i As Integer = 0 To max - 1
            ' A failure on one item skips only that item, and the walk continues with the next.
            Try
                Dim Devices As RCData.IAdjustable = maxSize.Item(i)
                If TypeOf Devices Is RCData.IIconyx Then
                    Dim tmp1, tmp2, tmp3 As String
                    Dim tmp As RCData.IIconyx = Devices

                    ' Registers are logged only for arrays with Steering off.
                    If tmp.Steering = False Then
                        tmp1 = "Array '" + Devices.Name + "' (" + CType(Devices, IAmp).MACAddress(0) + ") nError: "
                        ' The bound is Drivers / 8 - 1 as a Double, converted to Integer with
                        ' round-half-to-even. For example, 16 drivers give columns 0 and 1. 12
                        ' drivers give 0.5, which rounds to 0, so only one column is logged.
                        For j As Integer = 0 To tmp.Drivers / 8 - 1
                            Dim cIcon As CIconyx = tmp
                            tmp1 += "Col " + j.ToString + " [" + cIcon.nError(j).ToString + "], "
                        Next
                        Log(tmp1)

                        tmp1 = "Array '" + Devices.Name + "' (" + CType(Devices, IAmp).MACAddress(0) + ") mPinOut: "
                        For j As Integer = 0 To tmp.Drivers / 8 - 1
                            Dim cIcon As CIconyx = tmp
                            tmp1 += "Col " + j.ToString + " [" + cIcon.MasterSlavePinHigh(j).ToString + "], "
                        Next
                        Log(tmp1)

                        tmp1 = "Array '" + Devices.Name + "' (" + CType(Devices, IAmp).MACAddress(0) + ") Reset Counters: "
                        ' tmp2 starts equal to the header in tmp1, so the check after the loop
                        ' shows whether any column added counters.
                        tmp2 = tmp1.Clone
                        For j As Integer = 0 To tmp.Drivers / 8 - 1
                            Dim cIcon As CIconyx = tmp
                            Dim units() As Byte
                            units = cIcon.FetchResetCounters(j)
                            ' Columns whose counter reply is Nothing or 40 bytes or shorter add
                            ' nothing to tmp2.
                            If units IsNot Nothing AndAlso units.Length > 40 Then
                                tmp2 += "Col " + j.ToString + " ["

                                ' Each counter joins the decimal text of two bytes and parses that
                                ' text as hex. For example, bytes 1 and 2 give "12", which reads
                                ' as 18. Bytes such as 255 and 255 give "255255", which does not
                                ' fit an Int16. The overflow exception is swallowed by the Catch
                                ' below and ends this device's logging.
                                tmp2 += "HW: " + Convert.ToInt16(units(5).ToString + units(6).ToString, 16).ToString + ", "
                                tmp2 += "Missed Clock: " + Convert.ToInt16(units(7).ToString + units(8).ToString, 16).ToString + ", "
                                tmp2 += "Watch Dog: " + Convert.ToInt16(units(9).ToString + units(10).ToString, 16).ToString + ", "
                                tmp2 += "SW: " + Convert.ToInt16(units(11).ToString + units(12).ToString, 16).ToString + ", "
                                tmp2 += "Compare0: " + Convert.ToInt16(units(13).ToString + units(14).ToString, 16).ToString + ", "
                                tmp2 += "CNVSTR0: " + Convert.ToInt16(units(15).ToString + units(16).ToString, 16).ToString + ", "
                                tmp2 += "HMI: " + Convert.ToInt16(units(17).ToString + units(18).ToString, 16).ToString + ", "
                                tmp2 += "SMB: " + Convert.ToInt16(units(19).ToString + units(20).ToString, 16).ToString + ", "
                                tmp2 += "SPI: " + Convert.ToInt16(units(21).ToString + units(22).ToString, 16).ToString + ", "

                                tmp2 += "Last 2 SMB: " + "0x" + units(23).ToString("X").PadLeft(2, "0") + " " + "0x" + units(24).ToString("X").PadLeft(2, "0") + ", "
                                tmp2 += "UART0 Overruns: " + Convert.ToInt16(units(25).ToString + units(26).ToString, 16).ToString + ", "
                                tmp2 += "UART1 Overruns: " + Convert.ToInt16(units(27).ToString + units(28).ToString, 16).ToString + ", "
                                tmp2 += "Cmd errors: " + Convert.ToInt16(units(29).ToString + units(30).ToString, 16).ToString + ", "

                                tmp2 += "Current State: " + "0x" + units(31).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(32).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(33).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(34).ToString("X").PadLeft(2, "0") + ", "

                                tmp2 += "Previous State1: " + "0x" + units(35).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(36).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(37).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(38).ToString("X").PadLeft(2, "0") + ", "

                                tmp2 += "Previous State2: " + "0x" + units(39).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(40).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(41).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(42).ToString("X").PadLeft(2, "0") + ", "

                                tmp2 += "], "
                            End If
                        Next
                        ' The reset-counter line is written only when at least one column returned
                        ' usable data.
                        If tmp1.Equals(tmp2) = False Then
                            Log(tmp2)
                        End If

                        ' Supply flags and readings are fetched only for arrays marked present.
                        If CType(Devices, IAmp).Presence = True Then
                            Dim cIcon As CIconyx = tmp
                            tmp1 = "Array '" + Devices.Name + "' (" + CType(Devices, IAmp).MACAddress(0) + ") Power Supplies: "
                            For j As Integer = 0 To cIcon.Drivers / 8 - 1
                                tmp1 += "Col " + j.ToString + " ["
                                If cIcon.PlusFiveVoltBad(j) = False Then
                                    tmp1 += "+5V: GOOD, "
                                Else
                                    tmp1 += "+5V: BAD, "
                                End If
                                If cIcon.PlusTwelveVoltBad(j) = False Then
                                    tmp1 += "+12V: GOOD, "
                                Else
                                    tmp1 += "+12V: BAD, "
                                End If
                                If cIcon.PlusOnePointEightVoltBad(j) = False Then
                                    tmp1 += "+1.8V: GOOD, "
                                Else
                                    tmp1 += "+1.8V: BAD, "
                                End If
                                If cIcon.MinusTwelveVoltBad(j) = False Then
                                    tmp1 += "-12V: GOOD, "
                                Else
                                    tmp1 += "-12V: BAD, "
                                End If
                                If cIcon.PlusThreePointThreeVoltBad(j) = False Then
                                    tmp1 += "+3.3V: GOOD ],"
                                Else
                                    tmp1 += "+3.3V: BAD ], "
                                End If

                            Next
                            Log(tmp1)

                            tmp2 = "Array '" + Devices.Name + "' (" + CType(Devices, IAmp).MACAddress(0) + ") Power Supplies Values: "
                            tmp3 = "Array '" + Devices.Name + "' (" + CType(Devices, IAmp).MACAddress(0) + ") Power Supplies Calc'd: "
                            For j As Integer = 0 To cIcon.Drivers / 8 - 1
                                Dim units() As Byte
                                units = cIcon.FetchPowerSupplyVals(j)
                                If units.Length > 0 Then
                                    tmp2 += "Col " + j.ToString + " ["
                                    tmp3 += "Col " + j.ToString + " ["

                                    ' The hex text puts the high byte first, so it matches the
                                    ' number used in the calculated line.
                                    tmp2 += "+5V: " + "0x" + units(4).ToString("X2") + units(3).ToString("X2") + ", "
                                    ' The raw reading is units(4) * 256 + units(3), scaled by 2.4
                                    ' / 1023 and then a per-rail factor. For example, a raw 1023
                                    ' gives 2.4 * 2 = 4.8 on the +5V rail.
                                    tmp3 += "+5V: " + (((CInt(units(4)) << 8) + units(3)) * 2.4 / 1023 * 2).ToString + ", "
                                    tmp2 += "+12V: " + "0x" + units(6).ToString("X2") + units(5).ToString("X2") + ", "
                                    ' The +12V rail uses a factor of 6, so a raw 512 gives about
                                    ' 7.21.
                                    tmp3 += "+12V: " + (((CUInt(units(6)) << 8) + units(5)) * 2.4 / 1023 * 6).ToString + ", "
                                    tmp2 += "+1.8V: " + "0x" + units(8).ToString("X2") + units(7).ToString("X2") + ", "
                                    ' The +1.8V rail is not multiplied, so a raw 1023 gives 2.4.
                                    tmp3 += "+1.8V: " + (((CUInt(units(8)) << 8) + units(7)) * 2.4 / 1023).ToString + ", "

                                    tmp2 += "-12V: " + "0x" + units(10).ToString("X2") + units(9).ToString("X2") + ", "
                                    ' The factor of -6 makes the -12V rail read negative, so a raw
                                    ' 512 gives about -7.21.
                                    tmp3 += "-12V: " + (((CUInt(units(10)) << 8) + units(9)) * 2.4 / 1023 * -6).ToString + ", "
                                    tmp2 += "+3.3V: " + "0x" + units(12).ToString("X2") + units(11).ToString("X2") + "], "
                                    tmp3 += "+3.3V: " + (((CUInt(units(12)) << 8) + units(11)) * 2.4 / 1023 * 2).ToString + "], "
                                End If
                            Next
                            Log(tmp2)
                            Log(tmp3)
                        End If
                    End If
                ElseIf TypeOf Devices Is RCData.IGroup Then
                    ' Nested groups are walked the same way, so arrays at any depth are logged.
                    LogIconyxRegs(Devices)
                End If
            Catch
            End Try
        Next

    End Sub

    Private Sub LogIconyxRegsTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogIconyxRegsTimer.Tick
        ' The group goes in as the WaitCallback state and is cast back to IGroup in LogIconyxRegs.
        ThreadPool.UnsafeQueueUserWorkItem(New WaitCallback(AddressOf LogIconyxRegs), Logic.SpeakerSystem)
        LogIconyxRegs(Logic.SpeakerSystem)
    End Sub
#End Region


#Region " Network Periodic Scan "

    Private Sub ScanNetworkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanNetworkButton.Click
        ' scanningNetwork is set by AutoNetworkScan, so a click during a scan is ignored.
        If Not scanningNetwork Then
            ManualNetworkScan()
        End If
    End Sub

    Private Sub AutoNetworkScan()
        ' The scan runs only once the tree has a "Network" root.
        If SystemView.Nodes.ContainsKey("Network") Then
            scanningNetwork = True

            Dim NewDevicesList As ICollection(Of RCData.CNDevice)
            NewDevicesList = New List(Of RCData.CNDevice)

            Dim AvailableDevices As ICollection(Of RCData.CNDevice)
            AvailableDevices = Logic.CommController.GetDevices

            Dim sysTreeNodes As CSpeakerTreeNode = SystemView.Nodes.Item("Speaker System")
            Dim srcTreeNodes As CSpeakerTreeNode = SystemView.Nodes.Item("Sources")

            For Each cDevice As Rcdata.cndevice In AvailableDevices
                ' Devices whose MAC already appears under "Speaker System" or "Sources" are not
                ' offered again.
                If Not (sysTreeNodes.HasMACInTree(cDevice.MAC) Or
                    srcTreeNodes.HasMACInTree(cDevice.MAC)) Then

                    Dim tmpStr As String = ""
                    ' This OID is the SNMP sysDescr. Only devices that answer it are passed on.
                    Dim tmpAvail As Boolean = Logic.CommController.GetSNMPString(cDevice.IP, "1.3.6.1.2.1.1.1.0", tmpStr)
                    If tmpAvail Then
                        NewDevicesList.Add(cDevice)
                    End If
                End If
            Next

            ' With no qualifying device, AddScannedDevices is not called. The IP-conflict update
            ' and the removal of vanished Network nodes then wait for a later scan.
            If NewDevicesList.Count > 0 Then
                AddScannedDevices(NewDevicesList)
            End If

            scanningNetwork = False

        End If
    End Sub

    Private Delegate Sub AddScannedDevicesDelegate(ByRef NetworkDevices As ICollection(Of RCData.CNDevice))
    Private Sub AddScannedDevices(ByRef NetworkDevices As ICollection(Of RCData.CNDevice))

        If Me.InvokeRequired Then
            ' BeginInvoke does not wait for the UI thread. The caller continues at once and clears
            ' scanningNetwork before the nodes are added.
            Me.BeginInvoke(New AddScannedDevicesDelegate(AddressOf AddScannedDevices), New Object() {NetworkDevices})
        Else
            Try
                Dim networkTreeNodes As CSpeakerTreeNode = SystemView.Nodes.Item("Network")

                SystemView.SuspendLayout()

                Dim noAmplifiers As Integer = 0
                Dim aString As String = ""
                Dim newNodes As List(Of CSpeakerTreeNode) = New List(Of CSpeakerTreeNode)

                Dim tmpNAN As CSpeakerTreeNode
                Dim tmpAMP As RCData.IAmp
                Dim tmpBOOL As Boolean
                For Each tmpRCDEVICE As RCData.CNDevice In NetworkDevices
                    tmpBOOL = False
                    Dim tmp2Bool As Boolean = False

                    ' Every child of "Network" is cast to IAmp here. A child that is not an IAmp
                    ' throws and ends the whole update through the outer Catch.
                    For Each tmpNAN In networkTreeNodes.Nodes
                        If CType(tmpNAN.MyObject, IAmp).MACAddress(0) = tmpRCDEVICE.MAC Then
                            tmpBOOL = True
                            Exit For
                        End If
                    Next

                    If tmpBOOL = False Then
                        ' The sysDescr text decides below whether the unit is shown as a speaker
                        ' or as a source.
                        Logic.CommController.GetSNMPString(tmpRCDEVICE.IP, "1.3.6.1.2.1.1.1.0", aString)

                        tmpAMP = RCData.AmpFactory.CreateUnit(tmpRCDEVICE.MAC, Logic.CommController)
                        ' Units the factory cannot create are skipped, and no node is added for
                        ' them.
                        If Not tmpAMP Is Nothing Then
                            Dim addNode As CSpeakerTreeNode = New CSpeakerTreeNode(tmpAMP)
                            addNode.Name = tmpAMP.Name
                            addNode.Text = tmpAMP.Name

                            If Utils.IsDALROTO(aString) Then
                                tmpAMP.SetSerialMACs(Logic.CommController.SerialAdapterMAC)
                                ' A serial object is created only for speakers that are not
                                ' IIconyx.
                                If TypeOf (tmpAMP) IsNot IIconyx Then
                                    Logic.CommController.CreateSerialObject(tmpRCDEVICE.MAC)
                                End If

                                addNode.ImageKey = "Speaker"
                                addNode.SelectedImageKey = "Speaker"
                                addNode.ImageIndex = SystemView.ImageList.Images.IndexOfKey("Speaker")
                                addNode.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("Speaker")
                                addNode.Type = CSpeakerTreeNode.NodeType.AmpNode
                                addNode.ContextMenuStrip = CType(addNode._ScannedAmpContextMenuStrip, ContextMenuStrip)
                                newNodes.Add(addNode)

                                noAmplifiers += 1
                                addNode.GenerateAmpToolTip()
                            Else
                                'Not a DALROTO speaker
                                addNode.ImageKey = "Amp"
                                addNode.SelectedImageKey = "Amp"
                                addNode.ImageIndex = SystemView.ImageList.Images.IndexOfKey("Amp")
                                addNode.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("Amp")
                                addNode.ContextMenuStrip = CType(addNode._ScannedSourceContextMenuStrip, ContextMenuStrip)
                                addNode.Type = CSpeakerTreeNode.NodeType.SourceNode
                                newNodes.Add(addNode)

                                addNode.GenerateSourceToolTip()
                            End If
                        End If
                    End If
                Next

                If newNodes.Count > 0 Then
                    ' New nodes are added in one call after the loop, not one at a time.
                    networkTreeNodes.Nodes.AddRange(newNodes.ToArray)
                    networkTreeNodes.Expand()
                End If

                Dim tmpCSpeakerTreeNode As CSpeakerTreeNode
                Dim tmpCNDevice As RCData.CNDevice
                ' A device is matched by its first MAC only.
                For Each tmpCSpeakerTreeNode In SystemView.Nodes("Speaker System").Nodes
                    If TypeOf tmpCSpeakerTreeNode.MyObject Is RCData.IAmp Then
                        Dim tmpRCDataObj As RCData.IAmp = tmpCSpeakerTreeNode.MyObject
                        For Each tmpCNDevice In NetworkDevices
                            If tmpCNDevice.MAC = tmpRCDataObj.MACAddress(0) Then
                                'Amplifier is still here.
                                If tmpRCDataObj.IPConflict <> tmpCNDevice.IPConflict Then
                                    tmpRCDataObj.IPConflict = tmpCNDevice.IPConflict
                                    If tmpCNDevice.IPConflict Then
                                        tmpCSpeakerTreeNode.AmpNotOK()
                                        ' The context menu stays disabled for as long as the IP
                                        ' conflict lasts.
                                        tmpCSpeakerTreeNode.ContextMenuStrip.Enabled = False
                                    Else
                                        tmpCSpeakerTreeNode.AmpOnline()
                                        tmpCSpeakerTreeNode.ContextMenuStrip.Enabled = True
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next

                For Each tmpCSpeakerTreeNode In SystemView.Nodes("Sources").Nodes
                    If TypeOf tmpCSpeakerTreeNode.MyObject Is RCData.IAmp Then
                        Dim tmpRCDataObj As RCData.IAmp = tmpCSpeakerTreeNode.MyObject
                        For Each tmpCNDevice In NetworkDevices
                            If tmpCNDevice.MAC = tmpRCDataObj.MACAddress(0) Then
                                'Amplifier is still here.
                                If tmpRCDataObj.IPConflict <> tmpCNDevice.IPConflict Then
                                    tmpRCDataObj.IPConflict = tmpCNDevice.IPConflict
                                    If tmpCNDevice.IPConflict Then
                                        tmpCSpeakerTreeNode.AmpNotOK()
                                        tmpCSpeakerTreeNode.ContextMenuStrip.Enabled = False
                                    Else
                                        tmpCSpeakerTreeNode.AmpOnline()
                                        tmpCSpeakerTreeNode.ContextMenuStrip.Enabled = True
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next

                ' Network nodes get the same conflict handling as the two trees above.
                For Each tmpCSpeakerTreeNode In SystemView.Nodes("Network").Nodes
                    If TypeOf tmpCSpeakerTreeNode.MyObject Is RCData.IAmp Then
                        Dim tmpRCDataObj As RCData.IAmp = tmpCSpeakerTreeNode.MyObject
                        For Each tmpCNDevice In NetworkDevices
                            If tmpCNDevice.MAC = tmpRCDataObj.MACAddress(0) Then
                                'Amplifier is still here.
                                If tmpRCDataObj.IPConflict <> tmpCNDevice.IPConflict Then
                                    tmpRCDataObj.IPConflict = tmpCNDevice.IPConflict
                                    If tmpCNDevice.IPConflict Then
                                        tmpCSpeakerTreeNode.AmpNotOK()
                                        tmpCSpeakerTreeNode.ContextMenuStrip.Enabled = False
                                    Else
                                        tmpCSpeakerTreeNode.AmpOnline()
                                        tmpCSpeakerTreeNode.ContextMenuStrip.Enabled = True
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next

                'Check for disappeared amplifiers.
                Dim tmpCount As Integer = SystemView.Nodes("Network").Nodes.Count
                Dim tmpCounter As Integer = 0
                ' After RemoveAt, the next node moves into the same index. On removal the counter
                ' therefore stays where it is and tmpCount shrinks instead. For example, removing
                ' index 1 of 3 leaves the old index 2 at index 1 with tmpCount set to 2.
                While tmpCounter < tmpCount
                    Dim tmpCSpeakerTreeNode2 As CSpeakerTreeNode = SystemView.Nodes("Network").Nodes(tmpCounter)
                    If TypeOf tmpCSpeakerTreeNode2.MyObject Is RCData.IAmp Then
                        Dim tmpRCDataObj As RCData.IAmp = tmpCSpeakerTreeNode2.MyObject
                        Dim tmpBool2 As Boolean = False
                        For Each tmpCNDevice In NetworkDevices
                            ' A Network node is kept only if its first MAC is in NetworkDevices.
                            If tmpCNDevice.MAC = tmpRCDataObj.MACAddress(0) Then
                                tmpBool2 = True
                                Exit For
                            End If
                        Next
                        If tmpBool2 Then
                            'Amplifier is still here.
                            tmpCounter += 1
                        Else
                            'Remove me.
                            SystemView.Nodes("Network").Nodes.RemoveAt(tmpCounter)
                            tmpCount -= 1
                        End If
                    End If
                End While

                SystemView.ResumeLayout()

            Catch
            End Try
        End If
    End Sub
#End Region

End Class

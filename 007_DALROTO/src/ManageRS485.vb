' Switches speaker arrays between network control and RS485 serial control, with all device access
' going through the shared logic object. Scan asks each discovered device for its SNMP system
' description (sysDescr) and lists the ones that match. Choosing a listed device copies its last
' three MAC octets into the RS485 fields. The network path finds or creates the amp by MAC and
' enables RS485 on each driver group. The RS485 path needs a COM port from the list filled at
' load, and sends a single disable message.
#Region " Directives "
Option Strict On
Option Explicit On
#End Region

''' <summary>
''' Provides a GUI for converting devices between CalriLix and RS485 mode.
''' </summary>
Public Class ManageRS485

#Region " Vars "

    ''' <summary>
    ''' Supplies CommController and SpeakerSystem; every handler reaches devices and known amps only
    ''' through it.
    ''' </summary>
    Private logic As RCData.BusinessLogic

#End Region
    Public Sub New(ByRef setLogic As RCData.BusinessLogic)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        logic = setLogic
    End Sub

    ''' <summary>
    ''' Filters typing in the last three octet boxes to hex digits and control keys, and moves focus
    ''' to the next box once a box is full.
    ''' </summary>
    Private Sub MACoct_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles MACoct6.KeyPress, _
            MACoct5.KeyPress, MACoct4.KeyPress

        Dim eventTextBox As TextBox = CType(sender, TextBox)
        ' Control characters such as Backspace pass as control keys.
        If (Not (IsKeyPressHex(e.KeyChar) Or IsKeyPressControl(e.KeyChar))) Then
            ' Marking the key handled discards it, so printable non-hex characters never reach the
            ' box.
            e.Handled = True
        Else
            If Char.IsLower(e.KeyChar) Then
                ' Rewriting KeyChar makes the inserted character uppercase, so typed octets match
                ' the uppercase ones copied from the device list.
                e.KeyChar = Char.ToUpper(e.KeyChar)
            End If

            ' The check runs before the key is inserted, so with MaxLength 2 and one character
            ' present, 1 + 1 = 2 means this key fills the box. Control keys such as Backspace are
            ' excluded so deleting never jumps focus.
            If (eventTextBox.TextLength + 1 = eventTextBox.MaxLength) And _
                (Not IsKeyPressControl(e.KeyChar)) Then
                Try
                    ' If GetNextControl returns Nothing, calling Focus on it throws, and the Catch
                    ' swallows that.
                    Me.GetNextControl(eventTextBox, True).Focus()
                Catch
                    ' Focus not changed due to GetNextControl returning Nothing
                End Try
            End If
        End If
    End Sub

    Private Function IsKeyPressHex(ByVal key As Char) As Boolean
        Return ((key >= "0"c AndAlso key <= "9"c) Or (key >= "a"c AndAlso key <= "f"c) Or (key >= "A"c AndAlso key <= "F"c))
    End Function

    Private Function IsKeyPressControl(ByVal key As Char) As Boolean
        Return Char.IsControl(key)  ' Control characters only
    End Function

    Private Sub ScanButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanButton.Click
        Me.Cursor = Cursors.WaitCursor
        NetworkDevicesDrop.Items.Clear()
        ' A device is listed only if the first word of its description is "RH" and the fourth word
        ' contains ICL, Iconyx or ICSq. Each item reads "MAC - IP - model".
        For Each tNode As RCData.CNDevice In logic.CommController.GetDevices
            ' If tString stays empty, the split yields no entries and the device is skipped by the
            ' length check.
            Dim tString As String = ""
            logic.CommController.GetSNMPString(tNode.IP, "1.3.6.1.2.1.1.1.0", tString)
            Dim tSplit As String() = tString.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
            If tSplit.Length >= 4 Then
                If tSplit(0) = "RH" And (tSplit(3).Contains("ICL") Or tSplit(3).Contains("Iconyx") Or tSplit(3).Contains("ICSq")) Then
                    NetworkDevicesDrop.Items.Add(macString(tNode.MAC) + " - " + tNode.IP + " - " + tSplit(3))
                End If
            End If
        Next
        Me.Cursor = Cursors.Default
    End Sub

    ' Format a MAC address for display, or return "" if there's a problem
    Private Function macString(ByVal macRaw As String) As String
        ' A 12-character string such as 001122AABBCC becomes 00:11:22:AA:BB:CC.
        If macRaw.Length <> 12 Then Return ""
        Return macRaw.Substring(0, 2) + ":" + macRaw.Substring(2, 2) + ":" + _
            macRaw.Substring(4, 2) + ":" + macRaw.Substring(6, 2) + ":" + _
            macRaw.Substring(8, 2) + ":" + macRaw.Substring(10, 2)
    End Function

    Private Sub NetworkDevicesDrop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetworkDevicesDrop.SelectedIndexChanged
        If NetworkDevicesDrop.SelectedIndex >= 0 Then
            Dim tDevice As String
            tDevice = CStr(NetworkDevicesDrop.SelectedItem)
            ' The item text begins with the MAC, so the first space-separated token is the
            ' colon-formatted address.
            Dim tParts As String() = tDevice.Split(" ".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
            Dim mac As String = tParts(0)
            Dim macSplit As String() = mac.Split(":".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
            If macSplit.Length >= 6 Then
                MACoct4.Text = macSplit(3).ToUpper
                MACoct5.Text = macSplit(4).ToUpper
                MACoct6.Text = macSplit(5).ToUpper
            End If
        End If
    End Sub


    Private Sub ChangeFromNetworkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeFromNetworkButton.Click
        If NetworkDevicesDrop.SelectedIndex >= 0 Then
            Me.Cursor = Cursors.WaitCursor

            ChangeFromNetworkStatus.Text = ""

            Dim tDevice As String
            tDevice = CStr(NetworkDevicesDrop.SelectedItem)
            Dim tParts As String() = tDevice.Split(" ".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
            Dim mac As String = tParts(0)
            Dim macSplit As String() = mac.Split(":".ToCharArray(), StringSplitOptions.RemoveEmptyEntries)
            ' Joining without separators turns 00:11:22:AA:BB:CC back into 001122AABBCC, the key
            ' form passed to HasMAC and FetchAmp.
            Dim macRaw As Object = String.Join("", macSplit)
            Dim amp As RCData.IAmp
            Dim sAmp As RCData.IIconyx
            If logic.SpeakerSystem.HasMAC(CStr(macRaw)) Then
                amp = logic.SpeakerSystem.FetchAmp(CStr(macRaw))
                sAmp = DirectCast(amp, RCData.IIconyx)
            Else

                ' For an amp not yet in the speaker system, FindSlaves runs before Drivers is read
                ' for the loop below.
                amp = RCData.AmpFactory.CreateUnit(CStr(macRaw), logic.CommController)
                sAmp = DirectCast(amp, RCData.IIconyx)
                sAmp.FindSlaves()

            End If

            Dim tStatus As String = ""

            If Not Object.Equals(amp, Nothing) Then
                Try
                    sAmp = CType(amp, RCData.IIconyx)
                    Dim driverCount As Integer
                    ' The result is the index of the last group of eight drivers: 24 drivers gives
                    ' 24 / 8 - 1 = 2.
                    driverCount = CInt(sAmp.Drivers / 8 - 1)
                    ' Counts downward, so group 0 receives its enable message last.
                    For i As Integer = driverCount To 0 Step -1
                        sAmp.EnableRS485(CByte(i), True)
                    Next
                    tStatus = "Array changed to RS485 mode."
                Catch
                    tStatus = "Error sending change messages."
                End Try
            Else
                tStatus = "Error setting up array for change."
            End If
            ' Runs whatever the outcome above, with an empty string and zero.
            logic.CommController.IconyxComm.SwitchRS485ToEthernetNoSave("", CByte(0))
            ChangeFromNetworkStatus.Text = tStatus
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub ManageRS485_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        COMPortList.Items.Clear()

        Dim portNames As String() = System.IO.Ports.SerialPort.GetPortNames()
        ' Sorting is by string, so COM10 lists before COM2.
        Array.Sort(portNames)
        COMPortList.Items.AddRange(portNames)
    End Sub

    Private Sub ChangeFromRS485Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeFromRS485Button.Click
        ' Only octets 4 to 6 are length-checked; octets 1 to 3 are used as they stand.
        If MACoct4.Text.Length <> 2 Or MACoct5.Text.Length <> 2 Or MACoct6.Text.Length <> 2 Then
            MsgBox("Please enter the full MAC address.")
        ElseIf COMPortList.SelectedIndex < 0 Then
            MsgBox("Please select the COM Port for RS485.")
        Else
            Me.Cursor = Cursors.WaitCursor
            ChangeFromRS485Status.Text = ""
            ' The port goes on the shared IconyxComm before any message is sent.
            logic.CommController.IconyxComm.ComPort = COMPortList.SelectedItem.ToString

            ' Concatenating the six boxes in order gives the same separator-free form that HasMAC
            ' expects.
            Dim macRaw As String = MACoct1.Text + MACoct2.Text + MACoct3.Text + MACoct4.Text + MACoct5.Text + MACoct6.Text
            Dim amp As RCData.IAmp
            Dim sAmp As RCData.IIconyx
            If logic.SpeakerSystem.HasMAC(macRaw) Then
                amp = logic.SpeakerSystem.FetchAmp(macRaw)
                sAmp = DirectCast(amp, RCData.IIconyx)
            Else
                amp = New RCData.CIconyx
                amp.MACAddress(0) = macRaw
                amp.CommController = logic.CommController
                ' The new amp's MAC is registered with IconyxComm so the disable message can
                ' address it.
                amp.CommController.IconyxComm.AddDevice(amp.MACAddress(0))
                sAmp = DirectCast(amp, RCData.IIconyx)
            End If

            ' Unlike the network path, this sends to index 0 only.
            sAmp.DisableRS485(0, True)

            ' The status is set without any reply being read back.
            ChangeFromRS485Status.Text = "Message to change to CalriLix sent."
            Me.Cursor = Cursors.Default


        End If
    End Sub
End Class

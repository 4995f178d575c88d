Imports System.Threading
Imports RCData

Public Class PassBridgeTester
    Dim logic As BusinessLogic
    Public Sub New(ByRef MainLogic As BusinessLogic)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        logic = MainLogic

        ' The device list is loaded on a pool thread so the constructor returns without waiting
        ' for it. The window handle is created first so that thread can marshal back to this form.
        Dim FormHandle As IntPtr = Me.Handle
        ThreadPool.UnsafeQueueUserWorkItem(AddressOf Me.RefreshDevices, Nothing)
    End Sub

    Private Sub RefreshDevices()
        If Me.InvokeRequired Then
            ' Controls may only be touched on the UI thread, so a pool-thread call reruns itself
            ' there and waits.
            Me.Invoke(New MethodInvoker(AddressOf RefreshDevices))
        Else
            ' Clearing first makes a rescan replace entries instead of duplicating them.
            DevicesDrop.Items.Clear()
            Dim Devices As List(Of CNDevice) = logic.CommController.GetDevices()

            For Each Device As CNDevice In Devices
                DevicesDrop.Items.Add(Device.MAC + " - " + Device.IP)
            Next
        End If
    End Sub

    Private Sub ScanNetworkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanNetworkButton.Click
        RefreshDevices()
    End Sub

    Private Sub DevicesDrop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DevicesDrop.SelectedIndexChanged
        ConnectButton.Enabled = True
        DisconnecButton.Enabled = False
    End Sub

    Private Sub ConnectButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectButton.Click
        SentDataList.Items.Clear()
        ReceivedDataList.Items.Clear()
    End Sub
End Class

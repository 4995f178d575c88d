Partial Public Class CIconyx

    ''' <summary>
    ''' The column then takes its commands on its RS-485 port instead of the network.
    ''' </summary>
    Public Sub EnableRS485(ByVal column As Byte, ByVal save As Boolean) Implements IIconyx.EnableRS485
        If save Then
            _CommController.IconyxComm.SwitchEthernetToRS485(MACAddress(0), column)
        Else
            _CommController.IconyxComm.SwitchEthernetToRS485NoSave(MACAddress(0), column)
        End If
    End Sub

    ''' <summary>
    ''' Sent on the RS-485 port (IconyxComm.ComPort): the column goes back to the network.
    ''' </summary>
    Public Sub DisableRS485(ByVal column As Byte, ByVal save As Boolean) Implements IIconyx.DisableRS485
        If save Then
            _CommController.IconyxComm.SwitchRS485ToEthernet(MACAddress(0), column)
        Else
            _CommController.IconyxComm.SwitchRS485ToEthernetNoSave(MACAddress(0), column)
        End If
    End Sub

End Class

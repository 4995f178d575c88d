''' <summary>
''' One device found by the discovery on the selected adapter: its MAC (12 hex digits), its IP
''' address and whether another device answers on the same address.
''' </summary>
Public Class CNDevice
    Public MAC As String
    Public IP As String
    Public IPConflict As Boolean

    Public Sub New(ByVal NewMAC As String, ByVal NewIP As String)
        MAC = NewMAC
        IP = NewIP
    End Sub
End Class

''' <summary>
''' Reuses the CIconyxv250 offset setup by calling it first, then replaces only the A1 and A2
''' presence offsets with 5 and 10.
''' </summary>
Public Class CIconyxv270 : Inherits CIconyxv250
    ' SNMP Data

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New(NewMAC, NewCommController)
    End Sub
    Public Overrides Sub setOffsets()
        MyBase.setOffsets()
        _PresenceA1.OffsetPresence = "5"
        _PresenceA2.OffsetPresence = "10"
    End Sub
End Class

''' <summary>
''' Iconyx columns with DSP firmware from 2.13 up to 2.4: the CIconyx chain and offset map, under the
''' class name the later versions build on.
''' </summary>
Public Class CIconyxv220
    Inherits CIconyx

    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal NewMAC As String, ByRef NewCommController As CommController)
        MyBase.New(NewMAC, NewCommController)
    End Sub
End Class

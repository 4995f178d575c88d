Public Class AboutDALROTO
    Public Sub New()
        InitializeComponent()
        ' For version 2.1.5.1003 in a 64-bit process this builds "DALROTO v2.1.5.1003 (64-bit)
        ' [BETA]". A zero revision is left out.
        VersionLabel.Text = "DALROTO v" & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build
        Dim beta As String = ""
        If My.Application.Info.Version.Revision <> 0 Then
            VersionLabel.Text &= "." & My.Application.Info.Version.Revision
        End If

        ' A revision above 1000 marks a beta. Its tag is appended last, after the bitness.
        If My.Application.Info.Version.Revision > 1000 Then ' Check to see if a beta
            beta = " [BETA]"
        End If

        If IntPtr.Size > 4 Then '64-bit process
            VersionLabel.Text &= " (64-bit)"
        Else 'Assume 32-bit process
            VersionLabel.Text &= " (32-bit)"
        End If

        VersionLabel.Text &= beta
    End Sub
End Class

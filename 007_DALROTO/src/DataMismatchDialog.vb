' Small OK/Cancel dialog: each button handler sets DialogResult to match the button and closes the
' form, so the caller can read which choice ended it.
Imports System.Windows.Forms

Public Class DataMismatchDialog

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class

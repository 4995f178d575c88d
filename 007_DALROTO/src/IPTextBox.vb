''' <summary>
''' A text box for a dotted IP address such as "192.168.1.20": only digits, dots and editing keys
''' can be typed. The text is not checked further; its users split it on the dots.
''' </summary>
Public Class IPTextBox
    Inherits System.Windows.Forms.TextBox

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "."c And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub

End Class

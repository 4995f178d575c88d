''' <summary>
''' A small dialog that asks for one line of text: a prompt, the text box InputText (filled with
''' the default text) and OK / Cancel.
''' </summary>
Public Class TextInputBox
    Inherits System.Windows.Forms.Form

    Friend WithEvents InputText As System.Windows.Forms.TextBox
    Friend WithEvents PromptLabel As System.Windows.Forms.Label
    Friend WithEvents OKButton As System.Windows.Forms.Button
    Friend WithEvents CancelDialogButton As System.Windows.Forms.Button

    Public Sub New(ByVal title As String, ByVal prompt As String, ByVal defaultText As String)
        Me.Text = title
        ' A fixed border with no maximize or minimize box keeps the 360 by 100 client area that
        ' the hard-coded positions below are laid out in.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(360, 100)

        PromptLabel = New Label With {.Text = prompt, .Location = New Point(12, 9), .Size = New Size(336, 20)}
        InputText = New TextBox With {.Text = defaultText, .Location = New Point(12, 32), .Size = New Size(336, 20)}
        ' Each button's DialogResult closes the modal dialog with that result, so no Click handler
        ' is needed. OK's right edge at 267 leaves a 6-px gap to Cancel at 273, and Cancel's right
        ' edge at 348 lines up with the text box's.
        OKButton = New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(192, 66), .Size = New Size(75, 23)}
        CancelDialogButton = New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(273, 66), .Size = New Size(75, 23)}
        Me.Controls.AddRange(New Control() {PromptLabel, InputText, OKButton, CancelDialogButton})
        ' Enter then answers OK and Escape answers Cancel, even while InputText has the focus.
        Me.AcceptButton = OKButton
        Me.CancelButton = CancelDialogButton
    End Sub

End Class

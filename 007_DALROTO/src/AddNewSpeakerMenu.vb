''' <summary>
''' A form where the user picks a speaker type in InventoryTree and enters a count in AddAmount,
''' then raises AddSpeakers with that count and the chosen node's Name once the input is accepted.
''' Rejected input leaves a message in ErrorMsg, which is cleared when the tree selection changes or
''' a key is pressed in AddAmount.
''' </summary>
Public Class AddNewSpeakerMenu

    Public Event AddSpeakers(ByVal Amount As Integer, ByVal SpkrType As String)
    Public Event MenuClosed()

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click
        Dim temp As Integer
        Dim temp2 As String
        ' Non-numeric text such as "abc" stops here, and "0" or "-3" stops at the next check, so
        ' no event is raised for either.
        If Integer.TryParse(AddAmount.Text(), temp) = False Then
            ErrorMsg.Text = "Please enter a numerical amount of speakers to add."
            AddAmount.Focus()
            Exit Sub
        End If
        If temp <= 0 Then
            ErrorMsg.Text = "Please enter a positive number of speakers to add."
            AddAmount.Focus()
            Exit Sub
        End If
        temp = Convert.ToInt32(AddAmount.Value)
        If Me.InventoryTree.SelectedNode Is Nothing Then
            ErrorMsg.Text = "Please select a speaker type to add."
            Exit Sub
        ElseIf Me.InventoryTree.SelectedNode.Text.Contains("Series") Or Me.InventoryTree.SelectedNode.Text.Equals("Subwoofers") Or Me.InventoryTree.SelectedNode.Text.Equals("Custom") Then
            ErrorMsg.Text = "Please select a speaker type to add."
            Exit Sub
        Else
            ' The node's Name, not its displayed Text, is what identifies the type sent with the
            ' event.
            temp2 = Me.InventoryTree.SelectedNode.Name
            RaiseEvent AddSpeakers(temp, temp2)
        End If


    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles InventoryTree.AfterSelect
        ErrorMsg.Text = ""
    End Sub

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseButton.Click
        Me.Close()
    End Sub

    Private Sub AddAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ErrorMsg.Text = ""
        Dim keyChar As Char = e.KeyChar
        ' Digits and control keys such as Backspace are kept, and setting Handled swallows any
        ' other key.
        If Char.IsControl(keyChar) = False And Char.IsDigit(keyChar) = False Then
            e.Handled = True
        End If
    End Sub
End Class

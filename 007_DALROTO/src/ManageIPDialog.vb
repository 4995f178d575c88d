''' <summary>
''' Shows a device's current and startup IP addresses, lets the user type new ones, and passes each
''' requested change out through an event instead of applying it. The MAC given to the constructor
''' is kept for the SetCurrentIP event. Each Set button checks only that its text splits into four
''' dot-separated parts before raising its event; otherwise a message goes to the status label,
''' which typing or copying an address resets to "--".
''' </summary>
Public Class ManageIPDialog
    ''' <summary>
    ''' Set once in the constructor and never changed afterwards.
    ''' </summary>
    Private deviceMAC As String
    Public Sub New(ByVal macAddress As String, ByVal curIPAddress As String, ByVal startIPAddress As String)

        InitializeComponent()


        ' The designer title ends in "MAC: ", so appending completes it.
        Me.Text = Me.Text & macAddress
        deviceMAC = macAddress
        CurrentIP.Text = curIPAddress
        ' The edit box starts equal to the shown address, so pressing Set without editing re-sends
        ' the same address.
        NewCurrentIP.Text = curIPAddress

        ' A startup address of "Timeout" marks it as unread, so the box is filled with the current
        ' address instead.
        If (startIPAddress <> "Timeout") Then
            StartupIP.Text = startIPAddress
            NewStartupIP.Text = startIPAddress
        Else
            StartupIP.Text = "Unknown"
            NewStartupIP.Text = curIPAddress
        End If

    End Sub
    ''' <summary>
    ''' Closing with OK applies nothing; changes leave the dialog only through the events below.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Public Event SetCurrentIP(ByVal macAddress As String, ByVal ipAddress As String)
    Private Sub SetCurrentIPButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetCurrentIPButton.Click
        Dim ipArray() As String = NewCurrentIP.Text.Split(New Char() {"."c})

        If (ipArray.Length = 4) Then
            RaiseEvent SetCurrentIP(deviceMAC, NewCurrentIP.Text)
        Else
            StatusLabel.Text = "Enter valid Current IP Address to set."
        End If

    End Sub
    Public Event SetStartupIP(ByVal ipAddress As String, ByVal startupIPAddress As String)
    Private Sub SetStartupIPButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetStartupIPButton.Click
        Dim ipArray() As String = NewStartupIP.Text.Split(New Char() {"."c})

        If (ipArray.Length = 4) Then
            ' The first argument is the displayed current address, not the MAC that SetCurrentIP
            ' sends.
            RaiseEvent SetStartupIP(CurrentIP.Text, NewStartupIP.Text)
        Else
            StatusLabel.Text = "Enter valid Startup IP Address to set."
        End If

    End Sub
    Public Event ResetStartupIP(ByVal ipAddress As String)
    Private Sub ResetStartupIPButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetStartupIPButton.Click

        ' The displayed current address is sent with no format check.
        RaiseEvent ResetStartupIP(CurrentIP.Text)
    End Sub
    Private Sub UseCurrentIPButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseCurrentIPButton.Click
        ' Copies the displayed address, which stays as passed to the constructor even after
        ' SetCurrentIP is raised.
        NewStartupIP.Text = CurrentIP.Text
        StatusLabel.Text = "--"
    End Sub
    Private Sub NewIP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NewCurrentIP.KeyDown, NewStartupIP.KeyDown
        ' "--" is the idle status, so any key in either address box clears a validation message.
        If StatusLabel.Text <> "--" Then StatusLabel.Text = "--"
    End Sub
    Private Sub NewIP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub
End Class

' Sign-in dialog that reads three stored password hashes from the registry, hashes the typed
' password with GetHashForString and compares it against Designer, Operator and Supervisor in that
' order. The first match sets the main form's access level, shows a status message, pauses two
' seconds and closes the dialog with OK. A mismatch only updates the status label, so the user can
' retry. Pressing Enter runs the same check as the button.
Imports System.Threading

Public Class PasswordSignIn

    Private MainForm As SpeakerNetForm

    Private DesignerHash As String
    Private OperatorHash As String
    Private SupervisorHash As String

    Private DALROTORegLoc As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Velletec-Privivio\DALROTO"

    ''' <summary>
    ''' Nothing in this class sets this event, so WaitOne always runs to its timeout and acts as a
    ''' blocking delay.
    ''' </summary>
    Private _waitHandle As New AutoResetEvent(False)

    Public Sub New(ByRef ParentMain As SpeakerNetForm)
        InitializeComponent()
        MainForm = ParentMain
        ' Registry.GetValue returns Nothing when the key is absent; the If fallback keeps the
        ' later Equals calls from running on Nothing.
        DesignerHash = If(CStr(My.Computer.Registry.GetValue(DALROTORegLoc, "Designer", "")), "")
        OperatorHash = If(CStr(My.Computer.Registry.GetValue(DALROTORegLoc, "Operator", "")), "")
        SupervisorHash = If(CStr(My.Computer.Registry.GetValue(DALROTORegLoc, "Supervisor", "")), "")
        PasswordText.Select()
        PasswordText.Focus()
    End Sub

    Private Sub AuthenticateButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AuthenticateButton.Click
        ' The first matching level wins, so if two stored hashes are equal the Designer branch is
        ' taken.
        If DesignerHash.Equals(GetHashForString(PasswordText.Text)) Then
            PassStatusLabel.Text = "Designer-Level Password authenticated."
            ' Refresh repaints the label now, because the following Wait blocks the UI thread and
            ' would otherwise hide the message.
            PassStatusLabel.Refresh()
            Log("Designer-Level Password authenticated.")
            Cursor = Cursors.WaitCursor
            Log("Program entered in Designer Mode.")
            MainForm._AccessLevel = SpeakerNetForm.AccessLevel.DesignerLevel
            Wait(2000)
            Cursor = Cursors.Default
            ' Setting DialogResult to OK tells the ShowDialog caller that sign-in succeeded.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        ElseIf OperatorHash.Equals(GetHashForString(PasswordText.Text)) Then
            PassStatusLabel.Text = "Operator-Level Password authenticated."
            PassStatusLabel.Refresh()
            Log("Operator-Level Password authenticated.")
            Cursor = Cursors.WaitCursor
            Log("Program entered in Operator Mode.")
            MainForm._AccessLevel = SpeakerNetForm.AccessLevel.OperatorLevel
            Wait(2000)
            Cursor = Cursors.Default
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        ElseIf SupervisorHash.Equals(GetHashForString(PasswordText.Text)) Then
            PassStatusLabel.Text = "Supervisor-Level Password authenticated."
            PassStatusLabel.Refresh()
            Log("Supervisor-Level Password authenticated.")
            Cursor = Cursors.WaitCursor
            Log("Program entered in Supervisor Mode.")
            MainForm._AccessLevel = SpeakerNetForm.AccessLevel.SupervisorLevel
            Wait(2000)
            Cursor = Cursors.Default
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' The dialog stays open and the access level is left unchanged.
            PassStatusLabel.Text = "Incorrect Password."
            PassStatusLabel.Refresh()
            Log("Incorrect User Level Password entered.")
        End If
    End Sub

    Private Sub PasswordText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles PasswordText.KeyPress
        ' Enter arrives in KeyPress as character 13, which is what ChrW(Keys.Enter) produces.
        If e.KeyChar.Equals(ChrW(Keys.Enter)) Then
            ' The click handler ignores sender and e, so passing Nothing is harmless.
            AuthenticateButton_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub Wait(ByVal theTimeOut As Integer)
        If theTimeOut > 0 Then
            _waitHandle.WaitOne(theTimeOut, False)
        End If
    End Sub

    Private Sub PasswordSignIn_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        PasswordText.Focus()
    End Sub

    Private Sub PasswordSignIn_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        ' Both focus handlers keep typing directed to the password box.
        PasswordText.Focus()
    End Sub

End Class

Imports System
Imports System.Windows.Forms

Public Class GroupEnableWarning

    ''' <summary>
    ''' Shows the warning and gives the focus back to the control that had it, before returning, as Windows does:
    ''' the check boxes that open the warning pass their change on only while they have the focus. Mono gives it
    ''' back only later, once the window manager has activated the window again.
    ''' </summary>
    Public Shadows Function ShowDialog() As DialogResult
        Dim opener As Control = Nothing
        For Each window As Form In Application.OpenForms
            If opener Is Nothing Then opener = FocusedIn(window)
        Next
        ShowDialog = MyBase.ShowDialog()
        If opener IsNot Nothing Then opener.Focus()
    End Function

    Private Shared Function FocusedIn(ByVal Parent As Control) As Control
        For Each child As Control In Parent.Controls
            Dim inner As Control = If(child.Focused, child, FocusedIn(child))
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Private Sub NoShowAgainCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NoShowAgainCheck.CheckedChanged
        ' Only a change made while the box has focus is saved, so setting Checked in code writes
        ' nothing. A hidden No button selects the beam-steer preference.
        If NoShowAgainCheck.Focused And NoButton.Visible Then
            MainPreferences.GroupWarnDisabled = NoShowAgainCheck.Checked
            MainPreferences.WritePrefs()
        ElseIf NoShowAgainCheck.Focused And Not NoButton.Visible Then
            MainPreferences.BeamSteerWarnDisable = NoShowAgainCheck.Checked
            MainPreferences.WritePrefs()
        End If
    End Sub

End Class

Imports System
Imports System.Windows.Forms

Public Class GroupEnableWarning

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

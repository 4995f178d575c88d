Partial Public Class PreferencesMenu
    Inherits System.Windows.Forms.Form

#Region "Checked Changed Events"
    Private Sub RadioTempC_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioTempC.CheckedChanged
        Dim tempheight As Single
        ' The Focused test converts only on a user click, not when Checked is set in code. The
        ' Checked test skips the event raised on the button being unchecked, so one switch
        ' converts once.
        If RadioTempC.Focused And RadioTempC.Checked Then
            If textBoxEarHeight.Text <> "" Then
                ' Empty or unparsable text is left unchanged.
                If Single.TryParse(textBoxEarHeight.Text, tempheight) Then
                    tempheight = tempheight / m2ft
                    textBoxEarHeight.Text = String.Format("{0:F2}", tempheight)
                End If
            End If
        End If
    End Sub

    Private Sub RadioTempF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioTempF.CheckedChanged
        Dim tempheight As Single
        If RadioTempF.Focused And RadioTempF.Checked Then
            If textBoxEarHeight.Text <> "" Then
                If Single.TryParse(textBoxEarHeight.Text, tempheight) Then
                    tempheight = tempheight * m2ft
                    textBoxEarHeight.Text = String.Format("{0:F2}", tempheight)
                End If
            End If
        End If
    End Sub

    Private Sub UseSysTrayCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckUseSysTray.CheckedChanged
        CheckMinimizeToSysTray.Enabled = CheckUseSysTray.Checked
    End Sub

    ''' <summary>
    ''' Clearing the check here means minimize-to-tray can never stay on while the tray is unused.
    ''' Re-enabling does not restore the earlier check. Only an unticked tray clears it: Mono also
    ''' disables the whole dialog while a message box is up.
    ''' </summary>
    Private Sub CheckMinimizeToSysTray_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckMinimizeToSysTray.EnabledChanged
        If Not CheckUseSysTray.Checked Then
            CheckMinimizeToSysTray.Checked = False
        End If
    End Sub
#End Region

End Class

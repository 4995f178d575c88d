Imports Xunit

''' <summary>
''' The small dialogs: data mismatch, group warning, progress, add virtual speakers.
''' </summary>
Public Class SmallDialogTests

    <Fact>
    Public Sub DataMismatchAnswersWithItsButtons()
        Dim dlg As New DataMismatchDialog
        Assert.Equal(DialogResult.Yes, ShowDriven(dlg, Sub() dlg.OverwriteDSPButton.PerformClick()))
        Assert.Equal(DialogResult.No, ShowDriven(dlg, Sub() dlg.ReadSettingsButton.PerformClick()))
        Assert.Equal(DialogResult.Cancel, ShowDriven(dlg, Sub() dlg.Button1.PerformClick()))
    End Sub

    ''' <summary>
    ''' "Don't show again" is kept for group attributes while No is shown, for beam steering while
    ''' it is hidden.
    ''' </summary>
    <Fact>
    Public Sub GroupWarningKeepsDontShowAgain()
        Using New PreferencesFileKept
            GroupWarningKeptInPreferences()
        End Using
        MainPreferences.GroupWarnDisabled = False
        MainPreferences.BeamSteerWarnDisable = False
    End Sub

    Private Sub GroupWarningKeptInPreferences()
        MainPreferences.GroupWarnDisabled = False
        MainPreferences.BeamSteerWarnDisable = False
        GroupWarning.NoButton.Visible = True
        Assert.Equal(DialogResult.No, ShowDriven(GroupWarning, Sub()
                                                                   GroupWarning.NoShowAgainCheck.Focus()
                                                                   GroupWarning.NoShowAgainCheck.Checked = True
                                                                   GroupWarning.NoButton.PerformClick()
                                                               End Sub))
        Assert.True(MainPreferences.GroupWarnDisabled)
        Assert.False(MainPreferences.BeamSteerWarnDisable)
        GroupWarning.NoButton.Visible = False
        Assert.Equal(DialogResult.Yes, ShowDriven(GroupWarning, Sub()
                                                                    GroupWarning.NoShowAgainCheck.Focus()
                                                                    GroupWarning.NoShowAgainCheck.Checked = False
                                                                    GroupWarning.NoShowAgainCheck.Checked = True
                                                                    GroupWarning.YesButton.PerformClick()
                                                                End Sub))
        Assert.True(MainPreferences.BeamSteerWarnDisable)
        Dim saved As New RCData.Prefs
        saved.ReadPrefs()
        Assert.True(saved.GroupWarnDisabled)
        Assert.True(saved.BeamSteerWarnDisable)
    End Sub

    ''' <summary>
    ''' As Check for New Firmware runs its fetch: the window shows the work's progress and closes
    ''' with its result.
    ''' </summary>
    <Fact>
    Public Sub ProgressFollowsItsWorkAndClosesWithTheResult()
        Dim progress As New DownUpProgress
        AddHandler progress.worker.DoWork, Sub(sender, e)
                                               progress.worker.ReportProgress(-1, "Fetching")
                                               progress.worker.ReportProgress(50, "Half way")
                                               Threading.Thread.Sleep(300)
                                               e.Result = "done"
                                           End Sub
        RunInWindowContext(progress)
        Assert.Equal("done", progress.Result)
        ' The window shows what the work last reported (the context may hand the reports to another thread first).
        Assert.Equal("Fetching/Half way/50", progress.Text & "/" & progress.TaskLabel.Text & "/" & progress.ProgressBar.Value)
    End Sub

    ''' <summary>
    ''' The program starts the work on its window's thread, whose context brings the worker's
    ''' events back to it; a test thread may hold another context.
    ''' </summary>
    Private Sub RunInWindowContext(progress As DownUpProgress)
        Dim context As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Try
            progress.worker.RunWorkerAsync()
            ShowDriven(progress, Sub()
                                 End Sub)
        Finally
            Threading.SynchronizationContext.SetSynchronizationContext(context)
        End Try
    End Sub

    ''' <summary>
    ''' Work that fails (here the firmware folder cannot be written) closes the window too, with no result.
    ''' </summary>
    <Fact>
    Public Sub ProgressClosesWhenItsWorkFails()
        Dim progress As New DownUpProgress
        AddHandler progress.worker.DoWork, Sub(sender, e)
                                               Threading.Thread.Sleep(300)
                                               Throw New IO.IOException("The firmware folder cannot be written.")
                                           End Sub
        RunInWindowContext(progress)
        Assert.Null(progress.Result)
    End Sub

    ''' <summary>
    ''' The dialogs whose caption comes with their title show their lowest controls (buttons,
    ''' progress bar) whole.
    ''' </summary>
    <Fact>
    Public Sub CaptionedDialogsShowTheirLowestControlsWhole()
        For Each dlg As Form In {New DownUpProgress, New GroupEnableWarning, New OpenWidgetProgress}
            ShowDriven(dlg, Sub()
                                Assert.True(dlg.Controls.Cast(Of Control).Max(Function(c) c.Bottom) <= dlg.ClientSize.Height, dlg.Name & " " & dlg.ClientSize.ToString())
                                dlg.Close()
                            End Sub)
        Next
    End Sub

    <Fact>
    Public Sub AddVirtualSpeakersNamesTheModelAndAmount()
        Dim menu As New AddNewSpeakerMenu
        Dim added As New List(Of String)
        AddHandler menu.AddSpeakers, Sub(amount, model) added.Add(amount & " " & model)
        ShowDriven(menu, Sub()
                             menu.InventoryTree.SelectedNode = menu.InventoryTree.Nodes.Find("CF Series", True).FirstOrDefault()
                             If menu.InventoryTree.SelectedNode Is Nothing Then menu.InventoryTree.SelectedNode = menu.InventoryTree.Nodes(0)
                             menu.AddButton.PerformClick()
                             Assert.Equal("Please select a speaker type to add.", menu.ErrorMsg.Text)
                             menu.InventoryTree.SelectedNode = menu.InventoryTree.Nodes.Find("CF61-2R", True).Single()
                             menu.AddAmount.Value = 3
                             menu.AddButton.PerformClick()
                             menu.CloseButton.PerformClick()
                         End Sub)
        Assert.Equal({"3 CF61-2R"}, added)
    End Sub
End Class

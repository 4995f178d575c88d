Imports System.Threading
Imports System.ComponentModel
Imports System.ServiceModel
Imports System.IO.Directory
Imports BugzProxy
Imports Microsoft.Win32
Imports System.IO.Pipes
Imports BwBase
Imports System.Xml.XPath
Imports System.Windows.Forms
Imports RCData
Imports System.Security.Permissions
Imports ICJIT.Proxy
Imports System.IO

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

    Protected _Protected As Boolean = False
    Protected _AccessLevel As AccessLevel = AccessLevel.DesignerLevel
    Public Crashed As Boolean = False
    Dim _PushWaitHandle As New AutoResetEvent(False)
    Dim _PullWaitHandle As New AutoResetEvent(False)
    Dim NewestBinFileVersion As String = "v1.60"
    Friend PendingSUPreset As String()
    Friend PendingSDSPPreset As String
    Friend NewSpkrLeft As Integer = 0
    Friend NewSpkrTop As Integer = 0
    Private WithEvents _PullWorker As BackgroundWorker
    Private WithEvents SysTuneEQForm As New SysTuneEQ
    Private enforceSignInLevel As Boolean = False

#Region " Init Forms "

    Private WithEvents MainPipe As NamedPipeServerStream
    ''' <summary>
    ''' Unlike the push and pull handles, this one starts signalled.
    ''' </summary>
    Private _pipesWaitHandle As New AutoResetEvent(True)
    Private PipesRunning As Boolean = False
    Private PipePollPeriod As Integer = 500
    Private WithEvents DirtyThread As Thread
    Private DirtyTimeout As Integer = 60
    Private WithEvents NetScanThread As Thread

    Private WithEvents networkDiscovery As NetworkDiscovery
    Private WithEvents passbridgeTester As PassBridgeTester
    Private currentFileName As String = "Untitled"

    Sub New()
        AddHandler SystemEvents.PowerModeChanged, AddressOf PowerModeChanged

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        CType(FileMenu.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        CType(FileMenu.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False
        CType(EditMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        CType(EditMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False
        CType(OptionsMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        CType(OptionsMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False
        CType(HelpMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        CType(HelpMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False

        AddHandler My.Application.StartupNextInstance, AddressOf NextHandler

        If Not Me.DesignMode Then
            SystemView.LoadRootNodes()
        End If
        Try
            Logic = New BusinessLogic
        Catch ex As Exception
            MsgBox("There was an error starting up the Calrilix Tools." & vbNewLine & _
                   "Error: " + ex.Message, MsgBoxStyle.MsgBoxSetForeground)
            ' Leaving here keeps Logic as Nothing, and the Shown handler then closes the form
            ' right away.
            Exit Sub
        End Try


        SetDirty = New GlobalFunctions.SetDirtyDelegate(AddressOf SetProjectDirty)

        Thread.CurrentThread.Name = "Main UI Thread"
        ' With a fixed en-US culture, the log file name follows en-US formats on any machine, e.g.
        ' "M/d/yyyy" becomes "M-d-yyyy" and "h:mm:ss tt" becomes "h;mm;ss tt".
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", False)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", False)
        Thread.CurrentThread.Priority = ThreadPriority.AboveNormal

        DirtyThread = New Thread(AddressOf Me.DirtyHandler)
        DirtyThread.Name = "Dirty Amp Handler Thread"
        NetScanThread = New Thread(AddressOf Me.AutoNetworkScanLoop)
        NetScanThread.Name = "Automatic Scan Network Thread"

        ' A revision above 1000, e.g. 1001, marks a beta build.
        If My.Application.Info.Version.Revision > 1000 Then
            'This is a beta version
            Me.Text = Me.Text.Replace("DALROTO", "DALROTO [BETA]")
            Me.SystemGrouping.BackgroundImage = My.Resources.rhaonbetaback
        End If
    End Sub

    Private Sub ExitDALROTO(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitItem.Click
        Me.Close()
    End Sub


    Private Sub SpeakerNetForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim buttons As Integer = MsgBoxStyle.YesNoCancel
        ' Once Crashed is set the save prompts offer only Yes or No, so a crashed session cannot
        ' refuse to close.
        If Crashed Then buttons = MsgBoxStyle.YesNo
        Dim prompt As DialogResult
        ' A trailing "*" in the title marks unsaved project changes, and only the designer level
        ' is asked to save them.
        If Me.Text.EndsWith("*") And _AccessLevel = AccessLevel.DesignerLevel Then
            prompt = MsgBox("Your Project has changed. Would you like to save?", CType(buttons Or MsgBoxStyle.MsgBoxSetForeground, MsgBoxStyle))
            If prompt = DialogResult.Yes Then
                If Not (Me.Text.Contains("[Untitled]")) Then
                    prompt = MsgBox("Overwrite current File?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxSetForeground)
                    If prompt = DialogResult.Yes Then
                        Me.SavePresetItem_Click(Nothing, Nothing)
                    ElseIf prompt = DialogResult.No Then
                        Me.SaveAsPresetItem_Click(Nothing, Nothing)
                    Else
                        e.Cancel = True
                        Exit Sub
                    End If
                Else
                    Me.SaveAsPresetItem_Click(Nothing, Nothing)
                End If
                ' Saving is expected to remove the "*", so a title that still ends with it means
                ' the save did not finish and closing is stopped.
                If Me.Text.EndsWith("*") Then
                    'There has been an error and the file has not been saved.
                    e.Cancel = True
                    Exit Sub
                End If
            ElseIf prompt = DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        For Each obj As Control In Me.SystemGrouping.Controls
            If TypeOf obj Is Amp Then
                ' Only amps whose save-to-flash button is both enabled and visible, and whose
                ' password is empty, are offered a save here.
                If CType(obj, Amp).BigPanel.saveToDSPButton.Enabled And CType(obj, Amp).BigPanel.saveToDSPButton.Visible And CType(obj, Amp).myAmp.Password = "" Then
                    ' 48 is the exclamation icon and 65536 is MsgBoxSetForeground, so with
                    ' YesNoCancel (3) the style is 48 + 3 + 65536 = 65587.
                    prompt = MsgBox("Speaker '" + CStr(CType(obj, Amp).myAmp.Name) + "' has DSP variable changes that have not been saved to its flash. If power is lost, those settings will be erased. Would you like to save the DSP settings now?", 48 + buttons + 65536)
                    If prompt = DialogResult.Yes Then
                        Me.Cursor = Cursors.WaitCursor
                        CType(obj, Amp).myAmp.SaveToDSP(False)
                        Me.Cursor = Cursors.Default
                    ElseIf prompt = DialogResult.Cancel Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
        Next
        ' This is reached only when no prompt returned Cancel, because every Cancel path sets
        ' e.Cancel and exits first.
        ShutDown()

    End Sub

    Private Sub ShutDown()
        ' The flag is cleared before the client connection below, so anything woken by that
        ' connection finds the pipe loop already stopped.
        PipesRunning = False
        Try
            Dim temppipe As NamedPipeClientStream
            ' A short client connection to the "DALROTO" pipe wakes a server waiting for a client,
            ' and any failure here is ignored.
            temppipe = New NamedPipeClientStream("DALROTO")
            temppipe.Connect()
            If temppipe.IsConnected Then temppipe.Close()
        Catch
        End Try
        Try
            Me.MainPipe.Close()
        Catch ex As Exception
        End Try
        If Not Logic Is Nothing Then
            Logic.Close()
        End If
        LogAndNotify("closed", "Closed DALROTO")
        Me.LogQueueTimer.Stop()
        If Not DirtyThread Is Nothing Then
            DirtyThread.Abort()
        End If
        If Not NetScanThread Is Nothing Then
            NetScanThread.Abort()
        End If
        ' On exit, dirty amps are checked only for the designer level, or for operator and
        ' supervisor levels with AutoSave on.
        If _AccessLevel = AccessLevel.DesignerLevel Or (_AccessLevel = AccessLevel.OperatorLevel And OperatorDetails.AutoSave) Or (_AccessLevel = AccessLevel.SupervisorLevel And SupervisorDetails.AutoSave) Then
            If Not Logic Is Nothing Then
                CType(Logic.SpeakerSystem, IAdjustable).CheckDirty(DirtyTimeout)
            End If
        End If
        ' The queue timer was stopped above, so entries still queued, including the closing entry,
        ' are written here synchronously.
        If Me.LogQueueTimer.Tag = "Waiting" Then
            While (LogQueue.Count > 0)
                Dim logstring As String
                logstring = LogQueue.Dequeue
                WriteToLog(logstring)
            End While
        End If
        If Not _PullWorker Is Nothing Then
            _PullWorker.CancelAsync()
            ' Both push and pull handles start unsignalled, so this blocks until the worker sets
            ' its handle after seeing the cancel.
            _PullWaitHandle.WaitOne()
            _PullWorker.Dispose()
        End If
        If Not _PushWorker Is Nothing Then
            _PushWorker.CancelAsync()
            _PushWaitHandle.WaitOne()
            _PushWorker.Dispose()
        End If
    End Sub

    Private Sub PowerModeChanged(ByVal sender As Object, ByVal e As Microsoft.Win32.PowerModeChangedEventArgs)

        Select Case e.Mode
            Case Microsoft.Win32.PowerModes.Resume
                Me.MainScreenSplit.Enabled = False
                ' The appended "*" makes the project count as unsaved, so closing after a resume
                ' always prompts to save.
                Me.Text = Me.Text + " Please save your work and restart DALROTO.*"
                Me.AddAmpButton.Visible = False
                Me.AddArrayButton.Visible = False
                Me.AddGroupButton.Visible = False
                Me.SystemViewToolLabel1.Visible = True
                Me.SystemViewToolLabel2.Visible = True
                MsgBox("Your computer just resumed from Standby. You will not be able to fully communicate with DALROTO devices on your network." & vbNewLine & vbNewLine & _
                    "Please restart DALROTO. You can save your work to a project and after re-opening, choose 'Upload Project Data from Device(s)' to re-sync where you left off. If you are not able to fully communicate after doing so, restart your computer.", MsgBoxStyle.MsgBoxSetForeground)
                ClearNetworkNodes()
            Case Microsoft.Win32.PowerModes.Suspend
        End Select
    End Sub

    Private Sub SpeakerNetForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub SpeakerNetForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        If Logic Is Nothing Then
            Me.Close()
            Exit Sub
        End If
        InitializeInventory()
        InitializeEngineering()
        InitializeAccessDetails()
        InitializePlugins()
        InitializePreferences()
        InitializeComm()
        Logic.CommController.StartComm()
        InitializeExternalComm()
        Logic.ExternalCommController.StartComm()
        InitializeCheckThreads()
        StartPipe()
        ' The dirty thread starts only after both comm controllers have been started.
        DirtyThread.Start()
        Try
            CheckDPI()
            ManageSignIn()
        Catch
        End Try
        Me.SysTrayIcon.Visible = MainPreferences.SysTrayEnabled
        ThrowExceptionMenuItem.Visible = Engineering
        CheckCommSettingsOK()

        Me.Cursor = Cursors.WaitCursor
        Dim networksize As Integer
        Dim taskform As New DownUpProgress
        taskform.TaskLabel.Text = "Please wait while network initializes."
        taskform.Text = "Initializing network..."
        taskform.ProgressBar.Visible = False
        taskform.Show(Me)
        networksize = Logic.CommController.GetDevices.Count
        Wait(2000)
        ' Polling continues while the device count keeps growing between 2-second samples, so
        ' startup always waits at least 2 s plus 2 s for each growth.
        While networksize < Logic.CommController.GetDevices.Count
            networksize = Logic.CommController.GetDevices.Count
            Wait(2000)
        End While
        taskform.Close()
        Me.Cursor = Cursors.Default

        ' A default.rhx next to the program takes precedence over a project path given on the
        ' command line.
        If DefaultFileSet() Then
            OpenProject(Application.StartupPath + "\default.rhx", True)
        ElseIf OpenFileRequested() Then
            ' The first command-line argument is taken as the project path.
            Dim prevproj As String = My.Application.CommandLineArgs(0)
            OpenProject(prevproj, False)
        Else
            AddSystemGroup()
            enforceSignInLevel = False
        End If
        CheckSysTuneAttach()

        Logic.StartCheckThreads()

        If Not Exists(Application.StartupPath + "\logs") Then
            CreateDirectory(Application.StartupPath + "\logs")
        End If
        ' logfile must be set before the queue timer starts and the first entry is logged.
        logfile = Application.StartupPath + "\logs\DALROTO - " + Date.Now.ToShortDateString.Replace("/", "-") + " - " + Date.Now.ToLongTimeString.Replace(":", ";") + ".log" 'Slashes and colons cannot appear in a file name.
        Me.LogQueueTimer.Start()
        LogAndNotify("opened", "Opened DALROTO")
        Me.LogAmpTempsTimer.Start()
        ' The network scan loop starts last, after the project is opened and logging is running.
        NetScanThread.Start()

    End Sub

#End Region

End Class

' Main window of the speaker-network editor. The constructor builds the business-logic object
' (Logic), and Shown then starts communication, a named-pipe listener, a dirty-check thread and a
' background network-scan thread before it opens a default project, a project from the command
' line or an empty one. A project is an XML file read into a speaker-system group and a source
' list, then mirrored into a tree view (SystemView) and a canvas of tiles (SystemGrouping). After
' a load, a BackgroundWorker either pushes project values to the devices or pulls values back from
' them. Tiles, tree nodes and model objects are matched by name, and every tile is found with
' SystemGrouping.Controls(name), so a rename, a move into a group or a delete has to update all
' three. ShutDown stops the pipe, comm, threads and workers in order and flushes the log queue.
Imports System.Threading
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Management
Imports IconyxComms
Imports System.ServiceModel
Imports System.IO.Pipes
Imports System.IO.Directory
Imports BugzProxy
Imports BwBase
Imports System.Xml.XPath
Imports System.Windows.Forms
Imports RCData
Imports System.Security.Permissions
Imports ICJIT.Proxy
Imports System.IO
Imports System.Xml
Imports RCData.BusinessLogic
Imports System.Math
Imports System.Threading.Thread
Imports System.Text.RegularExpressions
Imports BeamWare2.Objects
Imports System.Drawing.Text
Imports WidgIDLib
Imports System.Net
Imports IconyxCommunication
Imports System
Imports RCData.GlobalFunctions
Imports ExternalComms
Imports ExternalComms.TheInternet
Imports ExternalComms.Internet
Imports MechGraphData
Imports System.Xml.Serialization
Imports RCData.FileIO
Imports System.Collections.ObjectModel




<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PassBridgeTesterMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateFirmwareMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RS485MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DALROTOManualsHelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DALROTOManualItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ICRManualItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ICLiveRManualItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ICLFRManualItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalriLixErrorCodesMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendErrorReportsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RHAONQSGMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThrowExceptionMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SystemViewToolLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents SystemViewToolLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ICSquaredRManualItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Split button: its main part adds an empty IC array through AddArrayButton_Click, and its
    ''' drop-down offers the same or the scan-and-build dialog.
    ''' </summary>
    Friend WithEvents AddArrayButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents AddEmptyArrayStripButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScanAndBuildStripButton As System.Windows.Forms.ToolStripMenuItem

#Region "Private Members"

    ''' <summary>
    ''' Model and communication hub, created in New. It stays Nothing when BusinessLogic fails to
    ''' construct; Shown then closes the form and ShutDown skips Logic.Close.
    ''' </summary>
    Private Logic As RCData.BusinessLogic

    ''' <summary>
    ''' Path of the last background image loaded from disk. ReadFile sets it from a project's
    ''' filename element and LoadImageItem_Click from the chosen file.
    ''' </summary>
    Private backgroundImageFilename As String
    ''' <summary>
    ''' Base64 text of the background image's encoded bytes. SaveFile writes it into the project's
    ''' rawdata element, and OpenProject decodes it back into the canvas background.
    ''' </summary>
    Private backgroundImageRawData As String

    ''' <summary>
    ''' Progress window shared by OpenProject, ScanAndBuildICArrays and PopulateContainer.
    ''' PopulateContainer checks it for Nothing before touching labels or the progress bar.
    ''' </summary>
    Friend WithEvents OpenProgress As OpenWidgetProgress

    ''' <summary>
    ''' Array-building dialog. ScanAndBuildICArrays creates it and, unless the dialog is cancelled,
    ''' takes its newSystem as the new model.
    ''' </summary>
    Friend WithEvents ArrayBuilder As GroupScan






    ''' <summary>
    ''' Chosen while opening a project: True starts the push worker (project to devices) and False
    ''' starts the pull worker (devices to project). A default-file open leaves the previous value.
    ''' </summary>
    Private push As Boolean
    ''' <summary>
    ''' Passed to pushAmpValues and pullAmpValues. AddAmpsFromGroup also reads it to import presets
    ''' into live IIconyx tiles while the project loads.
    ''' </summary>
    Private push_Iconyx_presets As Boolean

    ''' <summary>
    ''' Busy flag shared by the UI thread and the scan thread. AutoNetworkScanLoop skips a pass
    ''' while it is True, and SystemView_ScanNetwork waits for it to clear. Scans, node drops and
    ''' MoveObjToGroup set it around their work.
    ''' </summary>
    Private scanningNetwork As Boolean

    ''' <summary>
    ''' Raised with the Text of the chosen view-mode button, the same string that is passed to
    ''' SystemGrouping.ViewModeChanged.
    ''' </summary>
    Public Event ViewModeChanged As ViewModeChangedEventHandler

    ''' <summary>
    ''' Reply text built by AttachSysTune. CheckPipe writes it back to the pipe client after an
    ''' attach command.
    ''' </summary>
    Private SysTuneOutString As String

    ''' <summary>
    ''' Add-speaker dialog. It exists only while AddVirtualSpeakers runs and is disposed there.
    ''' </summary>
    Private SpeakerMenu As AddNewSpeakerMenu

    Private openItems As Integer

    ''' <summary>
    ''' Nothing in this form sets this event, so Wait always runs to its full timeout. Wait is in
    ''' effect a sleep shared by the UI, dirty, scan and pipe code paths.
    ''' </summary>
    Private _waitHandle As New AutoResetEvent(False)

    ' UI-automation service (net.tcp://localhost:8002/DALROTOService); it keeps its own host
    Private AutomationService As New DALROTO_Service

#End Region

    ''' <summary>
    ''' user32 SetParent. AttachSysTune uses it to make the equalizer window a child of a window
    ''' whose handle arrives as text.
    ''' </summary>
    Public Declare Sub SetParent Lib "user32.dll" (ByVal hWndChild As IntPtr, ByVal hWndNewParent As IntPtr)

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Releases the designer's component container only on an explicit Dispose, not from the
        ' finalizer path.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

    Protected _Protected As Boolean = False
    ''' <summary>
    ''' Current access level. It starts at Designer and is changed by ManageSignIn (through the
    ''' sign-in dialog), ReadFile and the Set…Mode methods. It decides save prompts, autosave and
    ''' which tile features show.
    ''' </summary>
    Friend _AccessLevel As AccessLevel = AccessLevel.DesignerLevel
    ''' <summary>
    ''' When True, FormClosing drops Cancel from its prompts, so a close after a crash cannot be
    ''' refused.
    ''' </summary>
    Public Crashed As Boolean = False
    ''' <summary>
    ''' Set by _PushWorker_RunWorkerCompleted; ShutDown waits on it after cancelling the push
    ''' worker.
    ''' </summary>
    Dim _PushWaitHandle As New AutoResetEvent(False)
    ''' <summary>
    ''' Set by _PullWorker_RunWorkerCompleted; ShutDown waits on it after cancelling the pull
    ''' worker.
    ''' </summary>
    Dim _PullWaitHandle As New AutoResetEvent(False)
    ''' <summary>
    ''' DSP version given to units created by AddSpeakers. Types containing "IC" then have it
    ''' overridden with their own fixed version.
    ''' </summary>
    Dim NewestBinFileVersion As String = "v1.60"
    Friend PendingSUPreset As String()
    Friend PendingSDSPPreset As String
    ''' <summary>
    ''' Left edge for the next tile placed by AddSpeakers. AddVirtualSpeakers resets it and
    ''' NewSpkrTop to 0, so every batch starts at the canvas's top-left corner.
    ''' </summary>
    Friend NewSpkrLeft As Integer = 0
    Friend NewSpkrTop As Integer = 0
    ''' <summary>
    ''' Equalizer window embedded by AttachSysTune. AttachSysTune recreates it when it is Nothing or
    ''' has been disposed, for example after the host hid it.
    ''' </summary>
    Private WithEvents SysTuneEQForm As New SysTuneEQ
    ''' <summary>
    ''' True after a successful sign-in. ReadFile then keeps the signed-in level instead of the
    ''' file's Level element. Shown clears it only when it starts an empty project.
    ''' </summary>
    Private enforceSignInLevel As Boolean = False

#Region " Init Forms "

    ''' <summary>
    ''' Server end of the named pipe that an external process uses to send "-attach=" commands.
    ''' CheckPipe replaces it after a failed WaitForConnection.
    ''' </summary>
    Private WithEvents MainPipe As NamedPipeServerStream
    ''' <summary>
    ''' Created signalled, so CheckPipe's first idle wait returns at once. Nothing sets it
    ''' afterwards, so every later idle wait lasts the full PipePollPeriod (500 ms).
    ''' </summary>
    Private _pipesWaitHandle As New AutoResetEvent(True)
    ''' <summary>
    ''' Loop flag for both of CheckPipe's loops. StartPipe sets it and ShutDown clears it.
    ''' </summary>
    Private PipesRunning As Boolean = False
    ''' <summary>
    ''' Idle delay in milliseconds between pipe reads that return no line.
    ''' </summary>
    Private PipePollPeriod As Integer = 500
    ''' <summary>
    ''' Runs DirtyHandler. It is created in New, started in Shown and aborted in ShutDown.
    ''' </summary>
    Private WithEvents DirtyThread As Thread
    ''' <summary>
    ''' Seconds between dirty checks. The same number is the CheckDirty argument, so 60 means a
    ''' check every 60 000 ms.
    ''' </summary>
    Private DirtyTimeout As Integer = 60
    ''' <summary>
    ''' Runs AutoNetworkScanLoop. It is created in New, started at the end of Shown and aborted in
    ''' ShutDown.
    ''' </summary>
    Private WithEvents NetScanThread As Thread

    ''' <summary>
    ''' Kept so that a second menu click brings back the visible window instead of opening another.
    ''' </summary>
    Private WithEvents networkDiscovery As NetworkDiscovery
    Private WithEvents passbridgeTester As PassBridgeTester
    ''' <summary>
    ''' "Untitled" marks a project with no file, which makes Save behave as Save As. SaveFile and
    ''' OpenProject store the full path here.
    ''' </summary>
    Private currentFileName As String = "Untitled"

    Sub New()
        ' Attached before InitializeComponent so a resume from standby always reaches
        ' PowerModeChanged, which locks the window.
        AddHandler SystemEvents.PowerModeChanged, AddressOf PowerModeChanged

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Hides the image and check margins of the four top-level menus' drop-downs.
        CType(FileMenu.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        CType(FileMenu.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False
        CType(EditMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        CType(EditMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False
        CType(OptionsMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        CType(OptionsMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False
        CType(HelpMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False
        CType(HelpMenuItem.DropDown, ToolStripDropDownMenu).ShowCheckMargin = False

        ' With a single-instance application, a later launch delivers its command line here. This
        ' is how "-attach=" requests arrive after startup.
        AddHandler My.Application.StartupNextInstance, AddressOf NextHandler

        ' Tree roots are loaded only at run time, never in the Windows Forms designer.
        If Not Me.DesignMode Then
            SystemView.LoadRootNodes()
        End If
        ' If BusinessLogic cannot be built, the constructor stops here: the dirty delegate,
        ' culture and threads are never set up, and Shown closes the form when it sees Logic is
        ' Nothing.
        Try
            Logic = New BusinessLogic
        Catch ex As Exception
            MsgBox("There was an error starting up the Calrilix Tools." & vbNewLine & _
                   "Error: " + ex.Message, MsgBoxStyle.MsgBoxSetForeground)
            Exit Sub
        End Try


        ' Lets code outside this form mark the project dirty through GlobalFunctions.SetDirty.
        ' RemoveTileUI and node drops call it directly.
        SetDirty = New GlobalFunctions.SetDirtyDelegate(AddressOf SetProjectDirty)

        Thread.CurrentThread.Name = "Main UI Thread"
        ' Pins number and date formatting on the UI thread to en-US, whatever the machine's
        ' settings. The log file name below is built from this culture's date and time text.
        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US", False)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US", False)
        Thread.CurrentThread.Priority = ThreadPriority.AboveNormal

        ' Both threads are only created here. Shown starts DirtyThread after the pipe and
        ' NetScanThread at the very end, once logging and the project are in place.
        DirtyThread = New Thread(AddressOf Me.DirtyHandler)
        DirtyThread.Name = "Dirty Amp Handler Thread"
        NetScanThread = New Thread(AddressOf Me.AutoNetworkScanLoop)
        NetScanThread.Name = "Automatic Scan Network Thread"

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
        ' Holds a MsgBoxStyle value. After a crash it becomes Yes/No, so the save prompts below
        ' offer no Cancel.
        Dim buttons As Integer = MsgBoxStyle.YesNoCancel
        If Crashed Then buttons = MsgBoxStyle.YesNo
        Dim prompt As DialogResult
        ' A trailing "*" is the dirty marker added by SetProjectDirty. Only the Designer level is
        ' offered a project save.
        If Me.Text.EndsWith("*") And _AccessLevel = AccessLevel.DesignerLevel Then
            prompt = MsgBox("Your Project has changed. Would you like to save?", CType(buttons Or MsgBoxStyle.MsgBoxSetForeground, MsgBoxStyle))
            If prompt = DialogResult.Yes Then
                ' A titled project may be overwritten (Yes) or saved elsewhere (No); an untitled
                ' one always goes to Save As.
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
                ' The save handlers report failure only by leaving the title alone. SaveFile
                ' rewrites the title without "*" on success, so a remaining "*" means the save
                ' failed or its dialog was cancelled.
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
        ' Every speaker tile whose save-to-DSP button is enabled and visible, and whose unit has
        ' an empty Password, gets its own prompt. Yes writes that unit's flash synchronously, and
        ' Cancel stops the close.
        For Each obj As Control In Me.SystemGrouping.Controls
            If TypeOf obj Is Amp Then
                If CType(obj, Amp).BigPanel.saveToDSPButton.Enabled And CType(obj, Amp).BigPanel.saveToDSPButton.Visible And CType(obj, Amp).myAmp.Password = "" Then
                    ' 48 + buttons + 65536 is Exclamation, plus the chosen button set, plus
                    ' MsgBoxSetForeground, written as raw MsgBoxStyle values.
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
        ' Reached only when no prompt cancelled the close.
        ShutDown()

    End Sub

    Private Sub ShutDown()
        ' Clearing the flag first lets both CheckPipe loops end once the pipe wakes up.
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
            ' Close can fail on a pipe that CheckPipe has just replaced or that is broken; the
            ' failure is ignored.
            Me.MainPipe.Close()
        Catch ex As Exception
        End Try
        AutomationService.CloseServiceHost()
        If Not Logic Is Nothing Then
            Logic.Close()
        End If
        ' Logged while LogQueueTimer may still be idle, so the flush below can still write this
        ' entry.
        LogAndNotify("closed", "Closed DALROTO")
        Me.LogQueueTimer.Stop()
        If Not DirtyThread Is Nothing Then
            ' Abort is the only way out of DirtyHandler's and AutoNetworkScanLoop's endless loops.
            DirtyThread.Abort()
        End If
        If Not NetScanThread Is Nothing Then
            NetScanThread.Abort()
        End If
        ' One last dirty check, with the same timeout DirtyHandler uses, for levels where autosave
        ' applies: Designer always, Operator and Supervisor only when their AutoSave flag is set.
        If _AccessLevel = AccessLevel.DesignerLevel Or (_AccessLevel = AccessLevel.OperatorLevel And OperatorDetails.AutoSave) Or (_AccessLevel = AccessLevel.SupervisorLevel And SupervisorDetails.AutoSave) Then
            If Not Logic Is Nothing Then
                CType(Logic.SpeakerSystem, IAdjustable).CheckDirty(DirtyTimeout)
            End If
        End If
        ' Tag "Waiting" means LogQueueTimer_Tick is not in the middle of a flush, so the rest of
        ' the queue is written here. Each entry is dequeued whether or not its write succeeded.
        If Me.LogQueueTimer.Tag = "Waiting" Then
            While (LogQueue.Count > 0)
                Dim logstring As String
                logstring = LogQueue.Dequeue
                WriteToLog(logstring)
            End While
        End If
        If Not _PullWorker Is Nothing Then
            _PullWorker.CancelAsync()
            ' Both push and pull handles start unsignalled, so this waits until the worker sets
            ' its handle after seeing the cancel; the worker's calls onto this thread are served meanwhile.
            While Not _PullWaitHandle.WaitOne(100)
                Application.DoEvents()
            End While
            _PullWorker.Dispose()
        End If
        ' Same cancel-and-wait as for the pull worker. A worker that has already finished has set
        ' its handle, so the wait returns at once.
        If Not _PushWorker Is Nothing Then
            _PushWorker.CancelAsync()
            While Not _PushWaitHandle.WaitOne(100)
                Application.DoEvents()
            End While
            _PushWorker.Dispose()
        End If
    End Sub

    Private Sub PowerModeChanged(ByVal sender As Object, ByVal e As Microsoft.Win32.PowerModeChangedEventArgs)

        ' After a resume the network link is treated as unusable. Editing is disabled, the add
        ' buttons are hidden and the tool labels shown, and the title gains a notice ending in
        ' "*", so closing still prompts to save. The Network tree is also emptied.
        Select Case e.Mode
            Case Microsoft.Win32.PowerModes.Resume
                Me.MainScreenSplit.Enabled = False
                Me.Text = Me.Text + " Please save your work and restart DALROTO.*"
                Me.AddAmpButton.Visible = False
                Me.AddArrayButton.Visible = False
                Me.AddGroupButton.Visible = False
                Me.SystemViewToolLabel1.Visible = True
                Me.SystemViewToolLabel2.Visible = True
                MsgBox("Your computer just resumed from Standby. You will not be able to fully communicate with DALROTO devices on your network." & vbNewLine & vbNewLine & _
                    "Please restart DALROTO. You can save your work to a project and after re-opening, choose 'Upload Project Data from Device(s)' to re-sync where you left off. If you are not able to fully communicate after doing so, restart your computer.", MsgBoxStyle.MsgBoxSetForeground)
                ClearNetworkNodes()
            ' Suspend needs no action; only the resume is handled.
            Case Microsoft.Win32.PowerModes.Suspend
        End Select
    End Sub

    Private Sub SpeakerNetForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub SpeakerNetForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Logic is Nothing only when BusinessLogic failed in New.
        If Logic Is Nothing Then
            Me.Close()
            Exit Sub
        End If
        ' Preferences are read before InitializeComm and InitializeExternalComm, which both take
        ' MainPreferences. Each comm controller is started right after it is initialised.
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
        DirtyThread.Start()
        ' Errors in the DPI check or the sign-in are swallowed so that startup goes on.
        Try
            CheckDPI()
            ManageSignIn()
        Catch
        End Try
        ' A refused sign-in has closed the form: nothing more starts.
        If IsDisposed Then Exit Sub
        Me.SysTrayIcon.Visible = MainPreferences.SysTrayEnabled
        ' The test-exception menu item appears only when the Engineering registry flag is set.
        ThrowExceptionMenuItem.Visible = Engineering
        CheckCommSettingsOK()

        ' Waits until the device list stops growing, sampling the count every 2 s. For example,
        ' counts of 3, then 5, then 5 end the wait after about 6 s. A blocking progress window is
        ' shown meanwhile.
        Me.Cursor = Cursors.WaitCursor
        Dim networksize As Integer
        Dim taskform As New DownUpProgress
        taskform.TaskLabel.Text = "Please wait while network initializes."
        taskform.Text = "Initializing network..."
        taskform.ProgressBar.Visible = False
        taskform.Show(Me)
        networksize = Logic.CommController.GetDevices.Count
        Wait(2000)
        While networksize < Logic.CommController.GetDevices.Count
            networksize = Logic.CommController.GetDevices.Count
            Wait(2000)
        End While
        taskform.Close()
        Me.Cursor = Cursors.Default

        ' Startup project order: the registry's default file first, then a single .rhx
        ' command-line argument, otherwise an empty project with only the All Loudspeakers tile.
        ' enforceSignInLevel is reset only in the empty case.
        If DefaultFileSet() Then
            OpenProject(Application.StartupPath + "\default.rhx", True)
        ElseIf OpenFileRequested() Then
            ' OpenFileRequested has already checked that there is exactly one argument and that it
            ' ends in ".rhx".
            Dim prevproj As String = My.Application.CommandLineArgs(0)
            OpenProject(prevproj, False)
        Else
            AddSystemGroup()
            enforceSignInLevel = False
        End If
        ' Handles "-attach=<handle>" as the first argument of the first instance. Later launches
        ' reach the same code through NextHandler.
        CheckSysTuneAttach()

        ' Starts the model's check threads after the project is in place. OpenProject stops and
        ' restarts them itself.
        Logic.StartCheckThreads()

        If Not Exists(Application.StartupPath + "\logs") Then
            CreateDirectory(Application.StartupPath + "\logs")
        End If
        ' Date and time text with "/" and ":" swapped for "-" and ";". For example, a time of
        ' 3:04:05 PM becomes "3;04;05 PM" in the file name.
        logfile = Path.Combine(Application.StartupPath, "logs", "DALROTO - " + Date.Now.ToShortDateString.Replace("/", "-") + " - " + Date.Now.ToLongTimeString.Replace(":", ";") + ".log") 'Slashes and colons cannot appear in a file name.
        ' Started only once logfile is set, because WriteToLog appends to GlobalFunctions.logfile.
        Me.LogQueueTimer.Start()
        LogAndNotify("opened", "Opened DALROTO")
        Me.LogAmpTempsTimer.Start()
        ' Started last, so AutoNetworkScan finds the project's nodes already in the tree and skips
        ' their devices.
        NetScanThread.Start()

        ' The automation service answers once the window is up. Mono's WCF may lack net.tcp or mex:
        ' the program then runs without it.
        Try
            AutomationService.OpenServiceHost()
            AutomationService.RegisterForm(Me)
            AutomationService.IsMainFormShown = True
        Catch ex As Exception
            Log("Automation service not started: " & ex.Message)
        End Try
    End Sub

#End Region

End Class

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

#Region "Plugin comm"

    Private Sub StartPipe()
        Try
            ' This constructor allows a single server instance of the pipe name, so a second
            ' running copy makes it throw and shows the message.
            MainPipe = New System.IO.Pipes.NamedPipeServerStream("DALROTO", IO.Pipes.PipeDirection.InOut)
            PipesRunning = True
            ' CheckPipe blocks in WaitForConnection, so it runs on a pool thread. The Unsafe
            ' variant does not carry the caller's execution context to that thread.
            Threading.ThreadPool.UnsafeQueueUserWorkItem(AddressOf CheckPipe, Nothing)
        Catch ex As Exception
            MsgBox("There was a problem starting the SysTune plugin." & vbCrLf & vbCrLf & "Please check that another DALROTO instance is not running in Task Manager or restart your computer.", MsgBoxStyle.MsgBoxSetForeground)
        End Try
    End Sub

    Private Sub CheckSysTuneAttach()
        ' For example, a first argument of "-attach=1234" passes "1234" to AttachSysTune.
        Dim Arg_Attach As String = "-attach="
        If My.Application.CommandLineArgs.Count > 0 Then
            If My.Application.CommandLineArgs.Item(0).StartsWith(Arg_Attach) Then
                Dim HandleStr As String = My.Application.CommandLineArgs.Item(0).Remove(0, Arg_Attach.Length)
                AttachSysTune(HandleStr)
            End If
        End If
    End Sub

#Region "Windows API specific items"
#End Region

    Private Sub AttachSysTune(ByVal HandleStr As String)

        ' CheckPipe runs on a thread-pool thread, so the call is sent back to the UI thread
        ' before the form is created or reparented.
        If Me.InvokeRequired Then
            ' Invoke waits until the UI thread has finished. SysTuneOutString is therefore updated
            ' before CheckPipe writes it back to the client.
            Me.Invoke(New AttachSysTuneDelegate(AddressOf AttachSysTune), HandleStr)
            Exit Sub
        End If

        ' The handle text must parse as a decimal Int32, or Convert throws.
        Dim ParentPtr As IntPtr = Convert.ToInt32(HandleStr)

        ' A missing window is created again before any parenting.
        If Object.Equals(SysTuneEQForm, Nothing) Then
            SysTuneEQForm = New SysTuneEQ
        End If

        'This lets the SysTune plugin disappear/hide

        If SysTuneEQForm.IsDisposed Then
            SysTuneEQForm = New SysTuneEQ
        End If

        ' A zero handle means there is no host: nothing is parented or shown, and SysTuneOutString
        ' keeps its previous text.
        If Not ParentPtr = 0 Then
            'Make the SysTune window a child of DALROTO and position at top
            Try
                SetParent(SysTuneEQForm.Handle, ParentPtr)
            Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
                ' user32 exists only on Windows: elsewhere the window stays a top-level one.
            End Try
            ' Reply format is "handle=<child handle> minwidth=<w> minheight=<h>", for example
            ' "handle=657432 minwidth=400 minheight=300". It is also written to standard output.
            SysTuneOutString = "handle=" & SysTuneEQForm.Handle.ToString() & " minwidth=" & SysTuneEQForm.Width.ToString() & " minheight=" & SysTuneEQForm.Height.ToString()
            Console.WriteLine(SysTuneOutString)
            ' Placed at the host window's top-left corner, with no docking.
            SysTuneEQForm.Location = New Point(0, 0)
            SysTuneEQForm.Dock = DockStyle.None
            SysTuneEQForm.Show()
        End If

    End Sub

#End Region

#Region "Startup"

    Private Sub InitializeEngineering()
        Try
            ' Registry value read with False as its default. Any read error also leaves
            ' Engineering False, and the same value is copied to RCData.Inventory.
            Engineering = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Velletec-Privivio\DALROTO_Engineering", "Engineering", False)
            RCData.Inventory.Engineering = GlobalFunctions.Engineering
        Catch ex As Exception
            Engineering = False
            RCData.Inventory.Engineering = False
        End Try
    End Sub

    Private Sub InitializeInventory()
        Try
            ' Loads inventory.xml from the program folder; a missing or bad file is ignored.
            RCData.Inventory.ParseBoxInventory(Application.StartupPath & "\inventory.xml")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub InitializePlugins()
        ' Add DALROTO SysTune plugin
        Try
            Dim keyPath As String = "HKEY_LOCAL_MACHINE\SOFTWARE\AFMG\EASERA SysTune Plugins\DALROTO"
            ' A 64-bit process (IntPtr.Size 8) writes under Wow6432Node, so the value lands in the
            ' 32-bit registry view. A 32-bit process uses the plain key.
            If IntPtr.Size > 4 Then
                keyPath = "HKEY_LOCAL_MACHINE\SOFTWARE\Wow6432Node\AFMG\EASERA SysTune Plugins\DALROTO"
            End If
            Dim presets As String = My.Computer.Registry.GetValue(keyPath, "Path", "")
            ' Writes the plugin executable's path only when the stored path differs. Failures such
            ' as no write rights to HKLM are ignored.
            If Not presets = Application.StartupPath & "\DALROTOSysTunePlugin.exe" Then
                My.Computer.Registry.SetValue(keyPath, "Path", Application.StartupPath & "\DALROTOSysTunePlugin.exe")
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub InitializePreferences()
        ' Firmware folder is always the DSP_Firmware folder beside the executable, set before the
        ' preferences are read.
        MainPreferences.FirmwareFolder = Application.StartupPath & "\DSP_Firmware"
        Dim gotHash As String = ""
        Try
            ' Hash of preferences.rhp. If the file cannot be hashed, it is created empty, filled
            ' by WritePrefs and hashed again.
            gotHash = GetHashForFile(Application.StartupPath & "\preferences.rhp")
        Catch ex As Exception
            Dim newPrefFile As FileStream = File.Create(Application.StartupPath & "\preferences.rhp")
            newPrefFile.Close()
            MainPreferences.WritePrefs()
            gotHash = GetHashForFile(Application.StartupPath & "\preferences.rhp")
        End Try
        Dim regHash As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Velletec-Privivio\DALROTO", "Preferences", "")
        ' A stored hash that differs from the file's hash only triggers a warning; the file is
        ' still read. An empty registry value skips the check.
        If Not regHash = "" And Not gotHash = regHash Then
            MsgBox("You edited the preferences outside of DALROTO!", MsgBoxStyle.MsgBoxSetForeground)
        End If
        MainPreferences.ReadPrefs()
    End Sub

    Private Sub InitializeComm()
        ' BusinessLogic builds its comm layer from the preferences. HandlePreferences repeats this
        ' between StopComm and StartComm.
        Logic.InitializeComm(MainPreferences) 'Port System Comms over to the new BusinessLogic partial class

    End Sub

    Private Sub CheckCommSettingsOK()
        ' check for NIC IP consistency
        Try
            ' Adapter list indexed by the preferred adapter. Any failure in this method, such as
            ' an index out of range, ends the check silently.
            Dim nicAddress As String = Logic.CommController.GetDiscoAdapterNames()(MainPreferences.Adapter)
            Dim adapterIP As String = Logic.CommController.GetNicIP(MainPreferences.Adapter)
            Dim adapterIPBytes() As String = adapterIP.Split(New Char() {"."c}, StringSplitOptions.RemoveEmptyEntries)
            Dim adapterName() As String = nicAddress.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            ' Drops the first two space-separated words of the adapter's name. For example, "a b
            ' Ethernet Adapter" becomes "Ethernet Adapter".
            nicAddress = String.Join(" ", adapterName, 2, adapterName.Length - 2)
            ' Warns only when CheckIPHandoutRange rejects the adapter's address against the
            ' preference range and the adapter actually has an address, that is, not 0.0.0.0.
            If Not Logic.CommController.CheckIPHandoutRange(nicAddress, adapterIPBytes, MainPreferences.IPstart.Split(New Char() {"."c}, StringSplitOptions.RemoveEmptyEntries), MainPreferences.IPend.Split(New Char() {"."c}, StringSplitOptions.RemoveEmptyEntries)) _
               And Not Logic.CommController.GetNicIP(MainPreferences.Adapter) = "0.0.0.0" Then
                Dim message
                message = "Your chosen network adapter: '" & nicAddress & "' may not be able to communicate to DALROTO speakers assigned IP addresses from the range you have set." & vbCrLf
                message = message & vbCrLf & "Adapter IP: " & String.Join(".", adapterIPBytes)
                message = message & vbCrLf & "IP assignment range: " & MainPreferences.IPstart & " - " & MainPreferences.IPend & vbCrLf
                message = message & vbCrLf & "You must change either:"
                message = message & vbCrLf & "--The Start and/or End IP to be on the same subnet as your network adapter."
                message = message & vbCrLf & "--Your adapter's Subnet Mask to allow communication across subnets (e.g. from 255.255.255.0 to 255.255.0.0 or 255.0.0.0)" & vbCrLf
                message = message & vbCrLf & "Refer to your DALROTO manual for further explanation."
                message = message & vbCrLf & vbCrLf & "Would you like to change your settings now?"

                Dim choiceForm As New DataMismatchDialog
                choiceForm.Text = "Network Settings Error"
                choiceForm.MainTextLabel.Text = message
                choiceForm.Size = New System.Drawing.Size(400, 300)
                choiceForm.ControlBox = True
                choiceForm.OverwriteDSPButton.Text = "Change IP Address assignment range in DALROTO"
                choiceForm.ReadSettingsButton.Text = "Change Network Adapter Settings in Windows"

                ' DataMismatchDialog is reused with relabelled buttons. Yes opens Preferences on
                ' tab 0 and No opens the Windows network connections panel.
                Select Case choiceForm.ShowDialog(Me)
                    Case Windows.Forms.DialogResult.Yes
                        ' launch preferences form
                        HandlePreferences(0) ' the General tab: adapter and IP range
                    Case Windows.Forms.DialogResult.No
                        ' launch windows connections list
                        System.Diagnostics.Process.Start("ncpa.cpl")
                    Case Else
                        ' do nothing.. handle startup normally (unlikely that we reach this point)
                End Select
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub InitializeExternalComm()
        Try
            ' Errors are shown but not rethrown, so startup and a preferences change both carry on
            ' without external comm.
            Logic.InitializeExternalComm(MainPreferences)
        Catch ex As Exception
            MsgBox("There was an error setting up External Communications via Serial Port and/or Network Socket. Please check your settings and try again." & vbCrLf & "Error Message: " & ex.Message, MsgBoxStyle.MsgBoxSetForeground)
        End Try
    End Sub

    Private Sub InitializeCheckThreads()

        ' Sets up the model's check threads from the preferences. Shown starts them later through
        ' Logic.StartCheckThreads.
        Logic.InitializeCheckThreads(MainPreferences)

    End Sub

    Private Function DefaultFileSet() As Boolean
        ' A non-empty DefaultFile value is the expected hash of default.rhx. Its presence alone
        ' selects the default project; a hash mismatch only warns.
        Dim Param As String = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Velletec-Privivio\DALROTO", "DefaultFile", "")
        If Not String.IsNullOrEmpty(Param) Then
            Dim got As String = GlobalFunctions.GetHashForFile(Application.StartupPath & "\default.rhx")
            If Not got.Equals(Param) Then
                MsgBox("You edited the default file outside of DALROTO!", MsgBoxStyle.MsgBoxSetForeground)
            End If
            Return True
        End If
        Return False
    End Function

    Private Function OpenFileRequested() As Boolean
        ' Check if there is a command line argument open. If there is, open the file passed in the args.
        ' If the file provided in the command line is an rhx file, then open the file.
        If My.Application.CommandLineArgs.Count = 1 Then
            Dim filename As String = My.Application.CommandLineArgs.Item(0)
            If filename.EndsWith(".rhx") Then
                Return True
            End If
        End If
        Return False
    End Function

    Private Sub ManageSignIn()
        Dim Designer As String = ""
        Dim [Operator] As String = ""
        Dim Supervisor As String = ""
        Dim Key As String = ("HKEY_LOCAL_MACHINE\SOFTWARE\Velletec-Privivio\DALROTO")
        ' Sign-in is needed only if any of the three registry values Designer, Operator or
        ' Supervisor is non-empty.
        Designer = My.Computer.Registry.GetValue(Key, "Designer", "")
        [Operator] = My.Computer.Registry.GetValue(Key, "Operator", "")
        Supervisor = My.Computer.Registry.GetValue(Key, "Supervisor", "")
        If Not Designer = "" Or Not [Operator] = "" Or Not Supervisor = "" Then
            Dim SignIn As New PasswordSignIn(Me)
            ' Cancel closes the form, and Shown then stops on IsDisposed. Otherwise the dialog,
            ' which receives this form, leaves _AccessLevel set, and the matching mode is applied.
            If SignIn.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                MsgBox("You failed to authenticate at any Access Level.", MsgBoxStyle.MsgBoxSetForeground)
                Me.Close()
            Else
                ' From now on, project files cannot override the signed-in level.
                enforceSignInLevel = True
                Select Case _AccessLevel
                    Case AccessLevel.DesignerLevel : SetDesignerMode()
                    Case AccessLevel.OperatorLevel : SetOperatorMode()
                    Case AccessLevel.SupervisorLevel : SetSupervisorMode()
                End Select
            End If
        End If
    End Sub

    Private Sub CheckDPI()
        Dim g As Graphics = Me.CreateGraphics()
        ' Warns when either axis differs from 96 dpi; the Graphics object is released afterwards.
        If (Not g.DpiX = 96) Or (Not g.DpiY = 96) Then
            MsgBox("Your display settings are set differently than the default 96dpi. This can be from changing your display's dpi settings or selecting ""Large Fonts"". As a result, DALROTO objects may not display correctly.", MsgBoxStyle.MsgBoxSetForeground)
        End If
        g.Dispose()
    End Sub

#End Region

#Region "Startup - Blank Project"
    Private Sub BlankProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BlankProjectToolStripMenuItem.Click, NewProjectItem.Click
        ' The model collections are reset before the canvas and tree are cleared. AddSystemGroup
        ' then puts back the All Loudspeakers tile, and a title without "*" marks the project
        ' clean.
        Logic.InitializeDeviceCollections()
        ClearSystem()
        AddSystemGroup()
        currentFileName = "Untitled"
        Me.Text = "DALROTO -- [Untitled]"
    End Sub

    Private Sub ClearSystem()
        Dim index As Integer = 0

        SystemGrouping.SuspendLayout()
        SystemGrouping.ClearBackground()

        'Remove all the connections from the canvas.
        SystemGrouping.CNCanvas.Connections.Clear()

        ' The canvas keeps two permanent children, the connection canvas and a CustomPanel, and
        ' every other child is deleted. Disposing a tile removes it from Controls, so index stays
        ' where it is and moves past kept controls only. For example, 2 kept controls plus 5 tiles
        ' gives a Count of 7, which drops to 2.
        While SystemGrouping.Controls.Count > 2
            Dim MyItem As Control = DirectCast(SystemGrouping.Controls.Item(index), Control)
            If Not TypeOf MyItem Is CNConnectionCanvas And Not TypeOf MyItem Is CustomPanel Then

                'For a group box control, remember to delete associated controls of all items in the group box through their program logic.

                Dim MyNewItem As SystemGroupItem = CType(MyItem, SystemGroupItem)

                Select Case MyNewItem.SGIType
                    Case SystemGroupItem.ItemType.AmpItem
                        Dim MyAmp As Amp = CType(MyNewItem, Amp)
                        DeleteAmpUI(MyAmp)
                        MyNewItem = CType(MyAmp, SystemGroupItem)
                    Case SystemGroupItem.ItemType.GroupItem
                        Dim MyGroup As Group = CType(MyNewItem, Group)
                        DeleteGroupUI(MyGroup)
                        MyNewItem = CType(MyGroup, SystemGroupItem)
                    Case Else
                        Dim MySource As Source = CType(MyNewItem, Source)
                        DeleteSourceUI(MySource)
                        MyNewItem = CType(MySource, SystemGroupItem)
                End Select
            Else
                index += 1
            End If
        End While

        SystemGrouping.ResumeLayout()

        SystemView.SuspendLayout()
        ' Clears whatever speaker and source nodes remain after RemoveTileUI has dropped the nodes
        ' named like each tile.
        SystemView.Nodes("Speaker System").Nodes.Clear()
        SystemView.Nodes("Sources").Nodes.Clear()

        ClearNetworkNodes()

        SystemView.ResumeLayout()

        ' Forces a collection after many controls and device objects have been released.
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub


#End Region

#Region "Startup - Scan and Auto-Build Project"
    Private Sub ScanAndAutoBuildProjectToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
#End Region

#Region "Startup - Open Project"
    Private Sub OpenProjectItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenProjectItem.Click
        'tell user that the current project needs to be saved first
        If Me.Text.EndsWith("*") And _AccessLevel = AccessLevel.DesignerLevel Then
            ' OkCancel (1) Or AbortRetryIgnore (2) gives 3, which is YesNoCancel, so the Yes and
            ' Cancel cases below can occur.
            Dim Result As DialogResult = MsgBox("Your Project has changed. Would you like to save?", MsgBoxStyle.OkCancel Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.MsgBoxSetForeground)
            Select Case Result
                Case Windows.Forms.DialogResult.Yes
                    If Not Me.Text.Contains("[Untitled]") Then
                        Result = MsgBox("Overwrite current File?", MsgBoxStyle.YesNo Or MsgBoxStyle.MsgBoxSetForeground)
                        If Result = Windows.Forms.DialogResult.Yes Then
                            SavePresetItem_Click(Nothing, Nothing)
                        ElseIf Result = Windows.Forms.DialogResult.No Then
                            SaveAsPresetItem_Click(Nothing, Nothing)
                        Else
                            Exit Sub
                        End If
                    Else
                        SaveAsPresetItem_Click(Nothing, Nothing)
                    End If
                    ' As in FormClosing, a remaining "*" means the save did not complete, so
                    ' nothing is opened.
                    If Me.Text.EndsWith("*") Then
                        Exit Sub
                    End If
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        End If


        ' Same unsaved-DSP prompts as on close. Cancel abandons the open before any file dialog
        ' appears.
        For Each itm As Control In SystemGrouping.Controls

            If TypeOf itm Is Amp Then
                Dim tempamp As Amp = DirectCast(itm, Amp)

                If tempamp.BigPanel.saveToDSPButton.Enabled = True And _
                    tempamp.BigPanel.saveToDSPButton.Visible = True And _
                    tempamp.myAmp.Password = "" Then
                    Dim Result As DialogResult = MsgBox(String.Concat("Speaker '", tempamp.myAmp.Name, "' has DSP variable changes that have not been saved to its flash. If power is lost, those settings will be erased. Would you like to save the DSP settings now?"), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.MsgBoxSetForeground)
                    Select Case Result
                        Case Windows.Forms.DialogResult.Yes
                            Me.Cursor = Cursors.WaitCursor
                            tempamp.myAmp.SaveToDSP(False)
                            Me.Cursor = Cursors.Default
                        Case Windows.Forms.DialogResult.Cancel
                            Exit Sub
                    End Select
                End If
            End If
        Next

        Dim openDialog As New OpenFileDialog
        openDialog.CheckFileExists = True
        openDialog.CheckPathExists = True
        openDialog.Title = "Select a project file..."
        openDialog.Filter = "Velletec-Privivio settings (rhx)|*.rhx"

        ' The file dialog checks existence; OpenProject's result is not used.
        If openDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            OpenProject(openDialog.FileName, False)
        End If

        openDialog.Dispose()

    End Sub

#End Region

#Region "Startup - Save as Project"
    Private Sub SaveAsPresetItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsPresetItem.Click
        ' Always shows the file dialog, even for a project that already has a file.
        SaveProject()
    End Sub
#End Region

#Region "Startup - Save Project"
    Private Sub SavePresetItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SavePresetItem.Click
        ' "Untitled" is the no-file marker set by a new project and by the constructor's default.
        If currentFileName = "Untitled" Then
            SaveProject()
        Else
            SaveFile(currentFileName)
        End If
    End Sub

    Private Function SaveProject() As Boolean
        Dim saved As Boolean = False
        Dim saveDialog As New SaveFileDialog
        saveDialog.CheckPathExists = True
        saveDialog.DefaultExt = "rhx"
        saveDialog.Title = "Save settings to file..."
        saveDialog.Filter = "Velletec-Privivio settings (rhx)|*.rhx"
        If saveDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Refuses the default.rhx in the program folder when the path matches exactly as
            ' spelled, since Equals is case-sensitive. Returns True only when SaveFile succeeds.
            If saveDialog.FileName.Equals(Application.StartupPath & "\default.rhx") Then
                MsgBox("Sorry, but you cannot overwrite this file. Please try to save again.", MsgBoxStyle.MsgBoxSetForeground)

            Else
                saved = SaveFile(saveDialog.FileName)
            End If
        End If
        saveDialog.Dispose()
        Return saved
    End Function
#End Region

#Region "Startup - XML File Saving"
    Private Function SaveFile(ByVal filename As String) As Boolean
        Dim myWriter As Xml.XmlTextWriter = Nothing
        Try
            ' Writes to "<name>.new" first, and only a complete document is copied over the
            ' target, so a failed save leaves the previous file intact.
            myWriter = New Xml.XmlTextWriter(filename & ".new", System.Text.Encoding.UTF8)
            myWriter.Formatting = Xml.Formatting.Indented
            myWriter.Indentation = 2
            myWriter.WriteStartDocument()
            myWriter.WriteComment("Project Saved at: " & Now.ToString)
            myWriter.WriteStartElement("ProjectState")
            ' Full running version as Major.Minor.Build.Revision, for example "3.2.1.1001".
            myWriter.WriteElementString("Version", My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Build & "." & My.Application.Info.Version.Revision)
            ' ReadFile reads this Level back unless a sign-in is in force.
            Select Case _AccessLevel
                Case AccessLevel.DesignerLevel
                    myWriter.WriteElementString("Level", "Designer")
                Case AccessLevel.OperatorLevel
                    myWriter.WriteElementString("Level", "Operator")
                Case AccessLevel.SupervisorLevel
                    myWriter.WriteElementString("Level", "Supervisor")
            End Select

            'Add speakersystem group here
            If Not SaveSpeakerSystem(myWriter) Then
                ' SaveSpeakerSystem and SaveSources report failure with False. Throwing sends both
                ' failures to the single cleanup path below.
                Throw New Exception()
            End If

            'Save the Sources
            If Not SaveSources(myWriter) Then
                Throw New Exception()
            End If

            If Object.Equals(SystemGrouping.BackgroundImage, Nothing) Then
                ' The element holds only rawdata, which OpenProject decodes; ReadFile also accepts
                ' a filename child.
                myWriter.WriteStartElement("BackgroundImage")
                myWriter.WriteElementString("rawdata", backgroundImageRawData)
                myWriter.WriteEndElement()
            End If

            myWriter.WriteEndElement()
            myWriter.WriteEndDocument()
            myWriter.Close()
            ' Copy with overwrite True then Delete, so an existing target is replaced.
            File.Copy(filename & ".new", filename, True)
            File.Delete(filename & ".new")
            ' Title without "*" marks the project clean, which the close and open prompts check.
            Me.Text = "DALROTO -- [" & filename & "]"
            currentFileName = filename
            Return True
        Catch ex As Exception
            MsgBox("Error writing to file.", MsgBoxStyle.MsgBoxSetForeground)
            ' The writer is closed before the partial ".new" file is deleted, because an open
            ' writer would keep the file in use.
            If Not Object.Equals(myWriter, Nothing) Then
                myWriter.Close()
            End If
            If File.Exists(filename & ".new") Then
                File.Delete(filename & ".new")
            End If
            Return False
        End Try
    End Function

    Private Function SaveSpeakerSystem(ByRef writer As Xml.XmlTextWriter) As Boolean
        ' The speaker-system model writes its own tree of groups and units into the open
        ' ProjectState element.
        Return Logic.SpeakerSystem.WriteProjectStats(writer)
    End Function

    Private Function SaveSources(ByRef writer As Xml.XmlTextWriter) As Boolean
        Dim response As Boolean = True
        For Each ampItm As RCData.IAmp In Logic.Sources
            ' And rather than AndAlso keeps every source writing after one fails; the result is
            ' False if any source failed.
            response = response And ampItm.WriteProjectStats(writer)
        Next
        Return response
    End Function
#End Region


#Region "File-system directory setup"
#End Region

#Region "Preferences"


#End Region

#Region "TreeView"

#End Region

#Region "Beam List - Outside"

#End Region

End Class

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form


#Region "-----Class Members-----"

#End Region

#Region "Events"
#End Region

#Region "Open Project"

    Private Function OpenProject(ByVal filename As String, ByVal is_default As Boolean) As Boolean ' Handles open button click event.

        ' Check threads stay stopped for the whole load and are restarted on every exit path.
        Logic.StopCheckThreads()

        OpenProgress = New OpenWidgetProgress
        OpenProgress.Cursor = Cursors.WaitCursor
        OpenProgress.Show(Me)
        ' The window is disabled while the file is read and the tiles are rebuilt.
        MainScreenSplit.Enabled = False

        OpenProgress.CurrentObjLabel.Text = "Reading Project File..."
        'This currentObjLabel is used for updating the progress form with things that have yet to occur but are about to occur and displays
        'what object is being operated on.
        OpenProgress.CurrentObjLabel.Refresh()

        ' ReadFile replaces the model and may change _AccessLevel. When it fails, the model is
        ' untouched and only the UI is re-enabled.
        If ReadFile(filename, is_default) = True Then

            OpenProgress.CurrentObjLabel.Text = "Clearing System..."
            OpenProgress.CurrentObjLabel.Refresh()

            ' Removes the previous project's tiles and nodes; the model has already been replaced
            ' by ReadFile.
            ClearSystem()

            'Populate the background image.
            If Not backgroundImageRawData = "" Then
                Dim orgData() As Byte
                Dim memStream As System.IO.MemoryStream

                'Convert the Base64 encoded string back into the original binary data.
                orgData = System.Convert.FromBase64String(backgroundImageRawData)
                'Create a memory stream from the binary data and write the image into the picturebox.
                memStream = New System.IO.MemoryStream(orgData)
                memStream.Write(orgData, 0, orgData.Length)
                SystemGrouping.SetBackground(Image.FromStream(memStream))
                memStream.Close()
                memStream.Dispose()
            End If

            OpenProgress.CurrentObjLabel.Text = "Setting up networking..."
            OpenProgress.CurrentObjLabel.Refresh()

            ' Reconciles the loaded units' addresses with the comm controller before any dialog
            ' about pushing.
            Logic.SpeakerSystem.checkAssignedIPs(Logic.CommController)

            ' Refreshes the groups' in-use state for the model just read.
            Logic.SpeakerSystem.EnforceGroupInUseAttribute()

            If Not is_default Then 'Skip this if we are loading a default, since the speaker system will be empty.
                ' Defaults to pushing. Only the dialog below can turn it False, so a Designer with
                ' no device online, or any other level, always pushes.
                push = True
                If CType(Logic.SpeakerSystem, RCData.CGroup).has_DeviceOnline AndAlso _AccessLevel = AccessLevel.DesignerLevel Then
                    Dim mismatch As New DataMismatchDialog
                    mismatch.Text = "DALROTO Project File Open"
                    mismatch.MainTextLabel.Text = "You have opened an existing DALROTO Project. Would you like to download this Project's parameter data to all connected devices?"
                    mismatch.OverwriteDSPButton.Text = "Download Project Data to Device(s)"
                    mismatch.ReadSettingsButton.Text = "Upload Project Data from Device(s)"

                    ' Yes downloads project data to the devices (push) and No uploads from them
                    ' (pull). Cancel ends the open here, restarting the check threads after the
                    ' file has been read and the canvas cleared.
                    Dim response As DialogResult = mismatch.ShowDialog(Me)
                    If response = Windows.Forms.DialogResult.Cancel Then
                        MainScreenSplit.Enabled = True
                        OpenProgress.Close()
                        Application.DoEvents()
                        Logic.StartCheckThreads()
                        Return False
                    Else
                        push = response.Equals(DialogResult.Yes)
                        mismatch.Dispose()
                    End If
                End If 'speaker online

                ' Asked only when pushing and the project holds Iconyx units.
                If CType(Logic.SpeakerSystem, RCData.CGroup).has_Iconyx AndAlso push Then
                    'determine if Iconyx preset push.
                    Dim mismatch As New DataMismatchDialog
                    mismatch.Text = "DALROTO Project File Open"
                    mismatch.MainTextLabel.Text = "This Project contains Iconyx device(s) which may contain presets. Would you like to download presets from the project file to the device(s) or upload from them to the project?"
                    mismatch.OverwriteDSPButton.Text = "Download Preset Data to Device(s)"
                    mismatch.ReadSettingsButton.Text = "Upload Preset Data from Device(s)"

                    ' Yes must be confirmed in the warning, and answering No there shows the
                    ' choice again. No keeps the devices' presets, and Cancel abandons the open.
                    Do 'have to loop on this one in case person wants to go back, changes mind.
                        Dim response As DialogResult = mismatch.ShowDialog(Me)
                        If response = DialogResult.Yes Then
                            If MsgBox("WARNING – Downloading presets will take quite a long time. Please do not disconnect the network" & _
                                   " or power until the process has completed. Are you sure you want to continue?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                                push_Iconyx_presets = True
                                Exit Do
                            End If
                        Else
                            If response = DialogResult.Cancel Then
                                MainScreenSplit.Enabled = True
                                OpenProgress.Close()
                                Application.DoEvents()
                                Logic.StartCheckThreads()
                                Return False
                            Else 'do not overwrite presets
                                push_Iconyx_presets = False
                                Exit Do
                            End If
                        End If
                    Loop 'wait
                    mismatch.Dispose()
                End If

            End If

            OpenProgress.CurrentObjLabel.Text = "Setting up tree view..."
            OpenProgress.CurrentObjLabel.Refresh()

            SystemView.SuspendLayout()

            ' The tree is rebuilt from the new model and source list, and the Network node is
            ' emptied, since its entries may now be part of the project.
            SystemView.RefreshSpeakers(Logic.SpeakerSystem, True)
            SystemView.RefreshSources(Logic.Sources, True)

            ClearNetworkNodes()
            SystemView.ResumeLayout()

            SystemGrouping.SuspendLayout()
            ' Tiles go back to their saved locations. AddSystemGroup runs afterwards and adds the
            ' All Loudspeakers tile only if PopulateContainer did not make one.
            PopulateContainer(True)
            AddSystemGroup()
            SystemGrouping.ResumeLayout()

            ' The model is told a sync starts before the worker does, so Syncing holds during the
            ' wait further down.
            Logic.SpeakerSystem.RaiseSyncStart()
            If push Then
                ' The worker fields are WithEvents, so assigning a new worker unhooks the old
                ' worker's handlers and hooks DoWork and RunWorkerCompleted to the new one.
                _PushWorker = New BackgroundWorker
                _PushWorker.WorkerSupportsCancellation = True
                _PushWorker.WorkerReportsProgress = True
                _PushWorker.RunWorkerAsync()
            Else
                _PullWorker = New BackgroundWorker
                _PullWorker.WorkerSupportsCancellation = True
                _PullWorker.WorkerReportsProgress = True
                _PullWorker.RunWorkerAsync()
            End If


            'Set the view mode for the grid control and set the Monitor Mode
            ConnectModeButton.Checked = False
            ControlModeButton.Checked = False
            MonitorModeButton.Checked = True
            RaiseEvent ViewModeChanged(MonitorModeButton.Text)
            SystemGrouping.ViewModeChanged(MonitorModeButton.Text)

            'Set the GUI elements accordingly...
            Select Case _AccessLevel
                Case AccessLevel.DesignerLevel
                    'Set the Forms' GUI elements to the correct appearance for the Designer Access level.
                    SetDesignerMode()

                Case AccessLevel.OperatorLevel
                    'Set the Forms' GUI elements to the correct appearance for the Operator Access level.
                    SetOperatorMode()

                Case AccessLevel.SupervisorLevel
                    'Set the Forms' GUI elements to the correct appearance for the Supervisor Access level.
                    SetSupervisorMode()

            End Select

            'Set the new text for the main form and the current file global string.
            Me.Text = "DALROTO -- [" & filename & "]"
            currentFileName = filename

            OpenProgress.Text = "Syncing..."
            OpenProgress.CurrentObjLabel.Text = "Syncing to system. Please wait..."
            OpenProgress.ObjectProgress.Visible = False
            OpenProgress.ObjectProgress.Value = 0
            OpenProgress.Refresh()
            Application.DoEvents()

            ' Waits up to 8 s per amp for Syncing to end, then up to 10 s per amp for the SNMP set
            ' queue to drain, pumping messages every 100 ms. With 5 amps that is 40 s, then 50 s.
            ' With 0 amps each loop stops after its first pass.
            Wait(2000)
            Try
                Dim start As DateTime
                Dim amps As Integer = Logic.SpeakerSystem.GetTotalAmps
                start = DateTime.Now
                While Logic.SpeakerSystem.Syncing
                    Application.DoEvents()
                    Wait(100)
                    If (DateTime.Now - start).TotalSeconds > 8 * amps Then 'time should be based on # of devices
                        Exit While
                    End If
                End While
                start = DateTime.Now
                While Not Logic.CommController.SetSNMPQueueEmpty
                    Application.DoEvents()
                    Wait(100)
                    If (DateTime.Now - start).TotalSeconds > 10 * amps Then 'time should be based on # of devices
                        Exit While
                    End If
                End While
            Catch ex As Exception
                'we don't want to prevent the system from operating because of a sync fail.
            End Try
            ' Registers the model's variables only after the sync wait, whether or not it timed
            ' out.
            Logic.SpeakerSystem.RegisterVariables()
        End If 'reading file

        MainScreenSplit.Enabled = True
        OpenProgress.Close()
        Application.DoEvents()
        Logic.StartCheckThreads()

    End Function 'OpenProject

    Private Function ReadFile(ByVal filename As String, ByVal is_default As Boolean) As Boolean
#Region "Local Variables"

        Dim xmlFile As XmlTextReader = New XmlTextReader(filename)
        ' No resolver, so external DTDs and entities referenced by the file are not loaded.
        xmlFile.XmlResolver = Nothing
        Dim level As AccessLevel
        Dim levelString As String
        Dim all_sources As ICollection(Of RCData.CSource) = New List(Of RCData.CSource)
        Dim all_speakers As IGroup = New CGroup()

#End Region

        Try
            ' Pull reader: every node is visited and dispatched on its Name.
            Do While xmlFile.Read()

                Select Case xmlFile.Name
                    Case "Level"
                        'parse the Access level reached:
                        levelString = xmlFile.ReadString
                        ' A file's Level applies only when no sign-in is in force; unknown text
                        ' becomes Supervisor.
                        If Not enforceSignInLevel Then
                            Select Case levelString
                                Case "Designer"
                                    level = AccessLevel.DesignerLevel
                                Case "Operator"
                                    level = AccessLevel.OperatorLevel
                                Case "Supervisor"
                                    level = AccessLevel.SupervisorLevel
                                Case Else
                                    'this should never happen
                                    level = AccessLevel.SupervisorLevel
                            End Select
                        Else
                            level = _AccessLevel
                        End If
                    ' A Group whose first attribute is "Speaker System" or "All Loudspeakers" is
                    ' the root, and the model's ReadProjectStats reads its content into
                    ' all_speakers. Other Group nodes seen at this level are ignored.
                    Case "Group"
                        xmlFile.MoveToFirstAttribute()
                        If xmlFile.Value.Equals("Speaker System") Or xmlFile.Value.Equals("All Loudspeakers") Then
                            xmlFile.Read()
                            all_speakers.ReadProjectStats(xmlFile) 'this will read the speaker label
                        End If
                    Case "Source"
                        ' Each source gets the comm controller before it parses. It is marked
                        ' Alive and given its current IP only when its first MAC is online now.
                        Dim new_source As New CSource
                        CType(new_source, CAmp).CommController = Logic.CommController
                        new_source.ReadProjectStats(xmlFile)
                        If Logic.CommController.DeviceOnline(new_source.MACAddress(0)) Then
                            new_source.IPAddress = Logic.CommController.GetDeviceIP(new_source.MACAddress(0))
                            new_source.Alive = True
                        Else
                            new_source.Alive = False
                        End If
                        all_sources.Add(new_source)
                    Case "BackgroundImage"
                        'get the background info:
                        Do While Not xmlFile.NodeType = XmlNodeType.EndElement
                            Select Case xmlFile.Name
                                Case "filename"
                                    backgroundImageFilename = xmlFile.ReadString
                                    If Not backgroundImageFilename = "" Then
                                        Try
                                            SystemGrouping.SetBackground(Image.FromFile(backgroundImageFilename))
                                        Catch
                                            ' do nothing here; the image will not be read in, but the data will still be saved.
                                        End Try
                                    End If
                                Case "rawdata"
                                    Try 'in case no data present
                                        backgroundImageRawData = xmlFile.ReadString
                                    Catch ' no data present.
                                    End Try
                            End Select
                            xmlFile.Read()
                        Loop
                End Select
            Loop
            xmlFile.Close()
            ' The model and the level are replaced only after the whole file has parsed, so a
            ' parse error leaves the previous model and access level in place.
            Logic.InitializeDeviceCollections(all_speakers, all_sources) 'to re-allocate to comm controller
            _AccessLevel = level
        Catch ex As Exception
            MsgBox("Error reading from file." + vbNewLine + "Msg: " + ex.Message, MsgBoxStyle.MsgBoxSetForeground)
            If Not xmlFile.Equals(Nothing) Then
                xmlFile.Close()
            End If
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' WithEvents, so the handlers below follow whichever worker objects OpenProject or
    ''' ScanAndBuildICArrays assigns.
    ''' </summary>
    Dim WithEvents _PushWorker, _PullWorker As BackgroundWorker

    Private Sub _PushWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _PushWorker.DoWork
        Try
            ' Pushes the project's values to the devices, with the preset choice; any exception is
            ' discarded.
            Logic.SpeakerSystem.pushAmpValues(push_Iconyx_presets)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub _PushWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _PushWorker.RunWorkerCompleted
        ' Runs on the UI thread that created the worker. This is why ShutDown pumps messages while
        ' waiting on the handle.
        _PushWaitHandle.Set()
    End Sub

    Private Sub _PullWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles _PullWorker.DoWork
        ' Pulls values from the devices into the model. An exception here only reaches
        ' RunWorkerCompleted's e.Error, which is not examined.
        Logic.SpeakerSystem.pullAmpValues(push_Iconyx_presets)
    End Sub

    Private Sub _PullWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _PullWorker.RunWorkerCompleted
        _PullWaitHandle.Set()
    End Sub

#End Region


    Private Sub SetProjectDirty()
        ' Idempotent: at most one "*" is ever appended, however many edits report dirty.
        If Me.Text.EndsWith("*") Then
            Return
        Else
            Me.Text &= "*"
        End If
    End Sub

    Private Sub ViewModeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConnectModeButton.Click, ControlModeButton.Click, MonitorModeButton.Click
        ' Radio-style: only the clicked button ends up checked. The event and the canvas both
        ' receive that button's Text, and the CheckedChanged handlers swap the icons.
        Dim caller As ToolStripButton = CType(sender, ToolStripButton)
        If caller IsNot Nothing Then
            RaiseEvent ViewModeChanged(caller.Text)
        End If


        If caller Is ConnectModeButton Then
            ConnectModeButton.Checked = True
            ControlModeButton.Checked = False
            MonitorModeButton.Checked = False
        ElseIf caller Is ControlModeButton Then
            ConnectModeButton.Checked = False
            ControlModeButton.Checked = True
            MonitorModeButton.Checked = False
        ElseIf caller Is MonitorModeButton Then
            ConnectModeButton.Checked = False
            ControlModeButton.Checked = False
            MonitorModeButton.Checked = True
        End If


        SystemGrouping.ViewModeChanged(caller.Text)

    End Sub

    Private Sub ConnectModeButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ConnectModeButton.CheckedChanged
        ' Each mode button shows its "on" image while checked and its "off" image otherwise.
        If ConnectModeButton.Checked Then
            ConnectModeButton.Image = My.Resources.connect_button_on
        Else
            ConnectModeButton.Image = My.Resources.connect_button_off
        End If
    End Sub

    Private Sub ControlModeButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ControlModeButton.CheckedChanged
        If ControlModeButton.Checked Then
            ControlModeButton.Image = My.Resources.control_button_on
        Else
            ControlModeButton.Image = My.Resources.control_button_off
        End If
    End Sub

    Private Sub MonitorModeButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MonitorModeButton.CheckedChanged
        If MonitorModeButton.Checked Then
            MonitorModeButton.Image = My.Resources.supervise_button_on
        Else
            MonitorModeButton.Image = My.Resources.supervise_button_off
        End If
    End Sub

    Private Sub PreferencesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreferencesToolStripMenuItem.Click
        HandlePreferences()
    End Sub

    Private Sub ShowIconyxPreferences()
        ' Opens Preferences on tab index 4 instead of the default tab 0.
        HandlePreferences(4)
    End Sub
    Private Sub HandlePreferences(Optional ByVal StartTab As Integer = 0)
        Dim wndPref As New PreferencesMenu(Logic.CommController)
        wndPref.PrefsTabs.SelectedIndex = StartTab
        ' On OK everything that depends on preferences is rebuilt in order: power-on delay, comm
        ' stopped, reinitialised and restarted, external comm likewise, address checks, default
        ' relay, and per-tile options. The preferences are written last, then the adapter check
        ' may reopen this dialog on tab 0.
        If wndPref.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Logic.SpeakerSystem.SetPowerOnDelay(MainPreferences.PowerOnDelay)
            Logic.CommController.StopComm()
            Logic.InitializeComm(MainPreferences)
            Logic.CommController.StartComm()
            Logic.ExternalCommController.StopComm()
            InitializeExternalComm()
            Logic.ExternalCommController.StartComm()
            Logic.SpeakerSystem.checkAssignedIPs(Logic.CommController)
            Logic.SpeakerSystem.SetDefaultRelayOn(MainPreferences.DefaultFaultOn)
            For Each obj As Control In SystemGrouping.Controls
                If TypeOf obj Is Amp Then
                    ' Tiles whose AmpModel contains "IC" also get the BeamWare2 options; every
                    ' speaker tile resyncs its side data.
                    If CType(obj, Amp).myAmp.AmpModel.Contains("IC") Then CType(obj, Amp).ApplyIconyxOptions(MainPreferences.BeamWare2Settings)
                    CType(obj, Amp).SyncSideData()
                End If
            Next
            SysTrayIcon.Visible = MainPreferences.SysTrayEnabled
            MainPreferences.WritePrefs()
            Me.Cursor = Cursors.Default
            CheckCommSettingsOK()
        End If
        wndPref.Dispose()
    End Sub

#Region "Background Image"
    Private Sub LoadImageItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadImageItem.Click
        Dim dlg As New OpenFileDialog
        dlg.CheckFileExists = True
        dlg.CheckPathExists = True
        dlg.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        dlg.Title = "Select an image file..."
        dlg.Filter = "Image Files (jpg, bmp, gif)|*.jpg; *.jpeg; *.bmp; *.gif|jpegs|*.jpg;*.jpeg|bitmaps|*.bmp|gifs|*.gif"
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim fn As String = dlg.FileName

            Dim fstrm As FileStream
            Dim orgimg As Image
            Dim memStream As System.IO.MemoryStream

            Try
                ' *** Begin Writing Filename
                fstrm = New FileStream(fn, FileMode.Open, FileAccess.Read)
                SystemGrouping.SetBackground(Image.FromStream(fstrm))
                fstrm.Close()
                fstrm.Dispose()

                'convert the background image into a memory stream and store the raw data in a var.
                orgimg = Image.FromFile(fn)
                'create a memory stream and write the image data to it.
                memStream = New System.IO.MemoryStream
                'Write the image to the memory stream.
                orgimg.Save(memStream, orgimg.RawFormat)
                'Convert resultant stream into base64 encoding and store as a string.
                backgroundImageRawData = Convert.ToBase64String(memStream.ToArray)
                'Release resources.
                memStream.Dispose()
                orgimg.Dispose()
                ' Clear Image is enabled only after a successful load.
                ClearImageItem.Enabled = True
                backgroundImageFilename = fn
                ' *** End Writing Filename

            Catch ex As Exception
                MsgBox("There was an error attempting to load your file.", MsgBoxStyle.MsgBoxSetForeground)
            End Try
        End If
        dlg.Dispose()
    End Sub

    Private Sub ClearImageItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearImageItem.Click
        'set imagepath back to default.
        SystemGrouping.ClearBackground()
        ClearImageItem.Enabled = False
    End Sub

#End Region

#Region "========== Password Protect Menu Code =========="

    Private Sub PasswordToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasswordToolStripMenuItem.Click ' Handles the password click event.

        ' Opens the password protection menu.
        Dim frmPassword As New PasswordProtect(Me, Logic.SpeakerSystem)
        frmPassword.ShowDialog()

        ' Get rid of it in memory for the garbage collector (GC).
        frmPassword.Dispose()

    End Sub

#End Region

#Region "========== About DALROTO Menu Code =========="

    Private Sub AboutDALROTOToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutDALROTOToolStripMenuItem.Click ' Handles the about button click event.

        ' Open the about form. 
        AboutDALROTO.ShowDialog()

    End Sub

#End Region


#Region "======= VIEW LOG MENU ======"

    Private Sub ViewLogMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewLogMenuItem.Click
        ' Shows the current log for viewing.
        ViewLog()
    End Sub

    Private Sub LogQueueTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogQueueTimer.Tick
        ' The timer is disabled during the flush so ticks cannot overlap. Tag "Running" tells
        ' ShutDown not to flush the queue itself.
        LogQueueTimer.Enabled = False
        LogQueueTimer.Tag = "Running"
        Dim entry As String = ""
        Dim count As Integer = 0
        ' Writes the oldest entry first and dequeues it only on success. A success resets the
        ' count, so fail, fail, success carries on. Three failures in a row on the same entry stop
        ' the flush and leave it queued for the next tick.
        While GlobalFunctions.LogQueue.Count > 0 And count < 3
            entry = GlobalFunctions.LogQueue.Peek
            If WriteToLog(entry) Then
                GlobalFunctions.LogQueue.Dequeue()
                count = 0
            Else
                count += 1
            End If
        End While
        If count >= 3 Then
            MsgBox("Writing to log file failed after " & count.ToString & " tries." + vbNewLine + "Message: " + entry, MsgBoxStyle.MsgBoxSetForeground)
        End If
        LogQueueTimer.Tag = "Waiting"
        LogQueueTimer.Enabled = True
    End Sub

    Private Function WriteToLog(ByVal StringToLog As String) As Boolean
        Try
            ' Appends one line per entry; logfile is set in Shown before this timer starts.
            File.AppendAllText(GlobalFunctions.logfile, StringToLog + vbNewLine)
            Return True
        Catch ex As Exception
            ' Each failure shows its own message, so a stuck entry can produce three messages plus
            ' the summary from the timer.
            MsgBox("Error adding new entry to log file." + vbNewLine + ex.Message, MsgBoxStyle.MsgBoxSetForeground)
            Return False
        End Try
    End Function

    Private Sub LogAmpTemps(ByRef group As RCData.IGroup)
        ' Walks the model recursively. A plain amp logs one Temperature. An IIconyx logs one
        ' reading per 8 drivers: 24 drivers give indexes 0 to 2 as "[0: …F, 1: …F, 2: …F]", with
        ' ", " only between items.
        Dim ObjectCount As Integer = group.ObjectCount
        For i As Integer = 0 To ObjectCount - 1
            Dim ob As IAdjustable = group.Item(i)
            If TypeOf ob Is IAmp Then
                Dim amp As IAmp = CType(ob, IAmp)
                If Not TypeOf amp Is IIconyx Then
                    GlobalFunctions.Log("Amp '" + amp.Name + "' (" + amp.MACAddress(0) + ") has a temperature of " + amp.Temperature.ToString + "F.")
                Else 'is iconyx
                    Dim msg As String = "Amp '" + amp.Name + "' (" + amp.MACAddress(0) + ") has temperatures of ["
                    For j As Integer = 0 To CInt(CType(amp, IIconyx).Drivers / 8 - 1)
                        msg += j.ToString + ": " + CStr(CType(amp, IIconyx).Temperatures(j)) + "F"
                        If j + 1 <= CType(amp, IIconyx).Drivers / 8 - 1 Then
                            msg += ", "
                        End If
                    Next
                    msg += "]"
                    GlobalFunctions.Log(msg)
                End If
            ElseIf TypeOf ob Is IGroup Then
                LogAmpTemps(CType(ob, IGroup))

            End If
        Next

    End Sub

    Private Sub LogAmpTempsTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogAmpTempsTimer.Tick
        ' Started in Shown; logs the whole model from the root on each tick.
        LogAmpTemps(Logic.SpeakerSystem)
    End Sub

#End Region

End Class

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form


#Region "Private"

    Private Sub LogIconyxRegs(state As Object)
        ' The state argument is the group to walk; the timer passes the model root.
        Dim maxSize As RCData.IGroup = state
        Dim max As Integer = maxSize.ObjectCount
        For i As Integer = 0 To max - 1
            ' Each device has its own Try, so one unit that fails stops neither the others nor the
            ' pool thread.
            Try
                Dim Devices As RCData.IAdjustable = maxSize.Item(i)
                If TypeOf Devices Is RCData.IIconyx Then
                    Dim tmp1, tmp2, tmp3 As String
                    Dim tmp As RCData.IIconyx = Devices

                    ' Only units with Steering False are logged.
                    If tmp.Steering = False Then
                        tmp1 = "Array '" + Devices.Name + "' (" + CType(Devices, IAmp).MACAddress(0) + ") nError: "
                        ' Drivers / 8 - 1 is the last column index; 16 drivers give columns 0 and
                        ' 1.
                        For j As Integer = 0 To tmp.Drivers / 8 - 1
                            Dim cIcon As CIconyx = tmp
                            tmp1 += "Col " + j.ToString + " [" + cIcon.nError(j).ToString + "], "
                        Next
                        Log(tmp1)

                        tmp1 = "Array '" + Devices.Name + "' (" + CType(Devices, IAmp).MACAddress(0) + ") mPinOut: "
                        For j As Integer = 0 To tmp.Drivers / 8 - 1
                            Dim cIcon As CIconyx = tmp
                            tmp1 += "Col " + j.ToString + " [" + cIcon.MasterSlavePinHigh(j).ToString + "], "
                        Next
                        Log(tmp1)

                        tmp1 = "Array '" + Devices.Name + "' (" + CType(Devices, IAmp).MACAddress(0) + ") Reset Counters: "
                        ' tmp2 starts as a copy of the header, and it is logged only if at least
                        ' one column added data, which shows as tmp2 differing from tmp1.
                        tmp2 = tmp1.Clone
                        For j As Integer = 0 To tmp.Drivers / 8 - 1
                            Dim cIcon As CIconyx = tmp
                            Dim units() As Byte
                            units = cIcon.FetchResetCounters(j)
                            ' A column is decoded only when the reply holds more than 40 bytes.
                            ' Fields are taken from fixed offsets starting at 5, in the order of
                            ' the labels written.
                            If units IsNot Nothing AndAlso units.Length > 40 Then
                                tmp2 += "Col " + j.ToString + " ["

                                tmp2 += "HW: " + Convert.ToInt16(units(5).ToString + units(6).ToString, 16).ToString + ", "
                                tmp2 += "Missed Clock: " + Convert.ToInt16(units(7).ToString + units(8).ToString, 16).ToString + ", "
                                tmp2 += "Watch Dog: " + Convert.ToInt16(units(9).ToString + units(10).ToString, 16).ToString + ", "
                                tmp2 += "SW: " + Convert.ToInt16(units(11).ToString + units(12).ToString, 16).ToString + ", "
                                tmp2 += "Compare0: " + Convert.ToInt16(units(13).ToString + units(14).ToString, 16).ToString + ", "
                                tmp2 += "CNVSTR0: " + Convert.ToInt16(units(15).ToString + units(16).ToString, 16).ToString + ", "
                                tmp2 += "HMI: " + Convert.ToInt16(units(17).ToString + units(18).ToString, 16).ToString + ", "
                                tmp2 += "SMB: " + Convert.ToInt16(units(19).ToString + units(20).ToString, 16).ToString + ", "
                                tmp2 += "SPI: " + Convert.ToInt16(units(21).ToString + units(22).ToString, 16).ToString + ", "

                                ' Single bytes are shown as two-digit hex: 10 gives "A", padded to
                                ' "0A".
                                tmp2 += "Last 2 SMB: " + "0x" + units(23).ToString("X").PadLeft(2, "0") + " " + "0x" + units(24).ToString("X").PadLeft(2, "0") + ", "
                                tmp2 += "UART0 Overruns: " + Convert.ToInt16(units(25).ToString + units(26).ToString, 16).ToString + ", "
                                tmp2 += "UART1 Overruns: " + Convert.ToInt16(units(27).ToString + units(28).ToString, 16).ToString + ", "
                                tmp2 += "Cmd errors: " + Convert.ToInt16(units(29).ToString + units(30).ToString, 16).ToString + ", "

                                tmp2 += "Current State: " + "0x" + units(31).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(32).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(33).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(34).ToString("X").PadLeft(2, "0") + ", "

                                tmp2 += "Previous State1: " + "0x" + units(35).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(36).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(37).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(38).ToString("X").PadLeft(2, "0") + ", "

                                tmp2 += "Previous State2: " + "0x" + units(39).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(40).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(41).ToString("X").PadLeft(2, "0") + " " +
                                        "0x" + units(42).ToString("X").PadLeft(2, "0") + ", "

                                tmp2 += "], "
                            End If
                        Next
                        If tmp1.Equals(tmp2) = False Then
                            Log(tmp2)
                        End If

                        ' Power rails are read only when the unit reports Presence.
                        If CType(Devices, IAmp).Presence = True Then
                            Dim cIcon As CIconyx = tmp
                            tmp1 = "Array '" + Devices.Name + "' (" + CType(Devices, IAmp).MACAddress(0) + ") Power Supplies: "
                            For j As Integer = 0 To cIcon.Drivers / 8 - 1
                                tmp1 += "Col " + j.ToString + " ["
                                ' One GOOD/BAD flag per rail and column, in a fixed order: +5V,
                                ' +12V, +1.8V, −12V, +3.3V.
                                If cIcon.PlusFiveVoltBad(j) = False Then
                                    tmp1 += "+5V: GOOD, "
                                Else
                                    tmp1 += "+5V: BAD, "
                                End If
                                If cIcon.PlusTwelveVoltBad(j) = False Then
                                    tmp1 += "+12V: GOOD, "
                                Else
                                    tmp1 += "+12V: BAD, "
                                End If
                                If cIcon.PlusOnePointEightVoltBad(j) = False Then
                                    tmp1 += "+1.8V: GOOD, "
                                Else
                                    tmp1 += "+1.8V: BAD, "
                                End If
                                If cIcon.MinusTwelveVoltBad(j) = False Then
                                    tmp1 += "-12V: GOOD, "
                                Else
                                    tmp1 += "-12V: BAD, "
                                End If
                                If cIcon.PlusThreePointThreeVoltBad(j) = False Then
                                    tmp1 += "+3.3V: GOOD ],"
                                Else
                                    tmp1 += "+3.3V: BAD ], "
                                End If

                            Next
                            Log(tmp1)

                            tmp2 = "Array '" + Devices.Name + "' (" + CType(Devices, IAmp).MACAddress(0) + ") Power Supplies Values: "
                            tmp3 = "Array '" + Devices.Name + "' (" + CType(Devices, IAmp).MACAddress(0) + ") Power Supplies Calc'd: "
                            ' Each reading has its high byte at the higher offset. value = raw ×
                            ' 2.4 / 1023 × a per-rail factor (2, 6, 1, −6, 2). For example, bytes
                            ' 0xFF and 0x01 at offsets 3 and 4 give 0x01FF = 511, and +5V = 511 ×
                            ' 2.4 / 1023 × 2 ≈ 2.398.
                            For j As Integer = 0 To cIcon.Drivers / 8 - 1
                                Dim units() As Byte
                                units = cIcon.FetchPowerSupplyVals(j)
                                If units.Length > 0 Then
                                    tmp2 += "Col " + j.ToString + " ["
                                    tmp3 += "Col " + j.ToString + " ["

                                    tmp2 += "+5V: " + "0x" + units(4).ToString("X2") + units(3).ToString("X2") + ", "
                                    tmp3 += "+5V: " + (((CInt(units(4)) << 8) + units(3)) * 2.4 / 1023 * 2).ToString + ", "
                                    tmp2 += "+12V: " + "0x" + units(6).ToString("X2") + units(5).ToString("X2") + ", "
                                    tmp3 += "+12V: " + (((CUInt(units(6)) << 8) + units(5)) * 2.4 / 1023 * 6).ToString + ", "
                                    tmp2 += "+1.8V: " + "0x" + units(8).ToString("X2") + units(7).ToString("X2") + ", "
                                    tmp3 += "+1.8V: " + (((CUInt(units(8)) << 8) + units(7)) * 2.4 / 1023).ToString + ", "

                                    tmp2 += "-12V: " + "0x" + units(10).ToString("X2") + units(9).ToString("X2") + ", "
                                    tmp3 += "-12V: " + (((CUInt(units(10)) << 8) + units(9)) * 2.4 / 1023 * -6).ToString + ", "
                                    tmp2 += "+3.3V: " + "0x" + units(12).ToString("X2") + units(11).ToString("X2") + "], "
                                    tmp3 += "+3.3V: " + (((CUInt(units(12)) << 8) + units(11)) * 2.4 / 1023 * 2).ToString + "], "
                                End If
                            Next
                            Log(tmp2)
                            Log(tmp3)
                        End If
                    End If
                ElseIf TypeOf Devices Is RCData.IGroup Then
                    ' Nested groups are walked on the same pool thread.
                    LogIconyxRegs(Devices)
                End If
            Catch
            End Try
        Next

    End Sub

    Private Sub LogIconyxRegsTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogIconyxRegsTimer.Tick
        ' Queued to the pool so device reads do not block the UI thread; the model root goes in as
        ' state.
        ThreadPool.UnsafeQueueUserWorkItem(New WaitCallback(AddressOf LogIconyxRegs), Logic.SpeakerSystem)
    End Sub
#End Region


#Region " Network Periodic Scan "

    Private Sub ScanNetworkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScanNetworkButton.Click
        ' Ignored while any scan is running.
        If Not scanningNetwork Then
            ManualNetworkScan()
        End If
    End Sub

    Private Sub AutoNetworkScan()
        ' Runs on NetScanThread. It collects devices known to the comm layer whose MAC appears in
        ' neither the speaker tree nor the source tree and which answer the SNMP string query.
        If SystemView.Nodes.ContainsKey("Network") Then
            scanningNetwork = True

            Dim NewDevicesList As ICollection(Of RCData.CNDevice)
            NewDevicesList = New List(Of RCData.CNDevice)

            Dim AvailableDevices As ICollection(Of RCData.CNDevice)
            AvailableDevices = Logic.CommController.GetDevices

            Dim sysTreeNodes As CSpeakerTreeNode = SystemView.Nodes.Item("Speaker System")
            Dim srcTreeNodes As CSpeakerTreeNode = SystemView.Nodes.Item("Sources")

            For Each cDevice As Rcdata.cndevice In AvailableDevices
                If Not (sysTreeNodes.HasMACInTree(cDevice.MAC) Or
                    srcTreeNodes.HasMACInTree(cDevice.MAC)) Then

                    Dim tmpStr As String = ""
                    ' A device that does not answer is left for a later pass.
                    Dim tmpAvail As Boolean = Logic.CommController.GetSNMPString(cDevice.IP, "1.3.6.1.2.1.1.1.0", tmpStr)
                    If tmpAvail Then
                        NewDevicesList.Add(cDevice)
                    End If
                End If
            Next

            ' AddScannedDevices is called only when something new was found.
            If NewDevicesList.Count > 0 Then
                AddScannedDevices(NewDevicesList)
            End If

            scanningNetwork = False

        End If
    End Sub

    Private Delegate Sub AddScannedDevicesDelegate(ByRef NetworkDevices As ICollection(Of RCData.CNDevice))
    Private Sub AddScannedDevices(ByRef NetworkDevices As ICollection(Of RCData.CNDevice))

        If Me.InvokeRequired Then
            ' BeginInvoke queues the update on the UI thread and returns at once, so the scan
            ' thread never waits for the tree.
            Me.BeginInvoke(New AddScannedDevicesDelegate(AddressOf AddScannedDevices), New Object() {NetworkDevices})
        Else
            Try
                Dim networkTreeNodes As CSpeakerTreeNode = SystemView.Nodes.Item("Network")

                SystemView.SuspendLayout()

                Dim noAmplifiers As Integer = 0
                Dim aString As String = ""
                Dim newNodes As List(Of CSpeakerTreeNode) = New List(Of CSpeakerTreeNode)

                Dim networkNode As CSpeakerTreeNode
                Dim tmpAMP As RCData.IAmp
                Dim alreadyListed As Boolean
                For Each tmpRCDEVICE As RCData.CNDevice In NetworkDevices
                    alreadyListed = False

                    ' Skips devices whose first MAC already has a node under Network.
                    For Each networkNode In networkTreeNodes.Nodes
                        If CType(networkNode.MyObject, IAmp).MACAddress(0) = tmpRCDEVICE.MAC Then
                            alreadyListed = True
                            Exit For
                        End If
                    Next

                    If alreadyListed = False Then
                        ' The SNMP string fetched here is what Utils.IsDALROTO classifies below.
                        Logic.CommController.GetSNMPString(tmpRCDEVICE.IP, "1.3.6.1.2.1.1.1.0", aString)

                        ' The factory builds a unit from the MAC; Nothing means no node is added.
                        tmpAMP = RCData.AmpFactory.CreateUnit(tmpRCDEVICE.MAC, Logic.CommController)
                        If Not tmpAMP Is Nothing Then
                            Dim addNode As CSpeakerTreeNode = New CSpeakerTreeNode(tmpAMP)
                            addNode.Name = tmpAMP.Name
                            addNode.Text = tmpAMP.Name

                            ' A speaker gets the serial adapter MACs, a serial object unless it is
                            ' IIconyx, the Speaker icon and the scanned-amp menu. Anything else
                            ' becomes a source node with the Amp icon.
                            If Utils.IsDALROTO(aString) Then
                                tmpAMP.SetSerialMACs(Logic.CommController.SerialAdapterMAC)
                                If TypeOf (tmpAMP) IsNot IIconyx Then
                                    Logic.CommController.CreateSerialObject(tmpRCDEVICE.MAC)
                                End If

                                addNode.ImageKey = "Speaker"
                                addNode.SelectedImageKey = "Speaker"
                                addNode.ImageIndex = SystemView.ImageList.Images.IndexOfKey("Speaker")
                                addNode.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("Speaker")
                                addNode.Type = CSpeakerTreeNode.NodeType.AmpNode
                                addNode.ContextMenuStrip = CType(addNode._ScannedAmpContextMenuStrip, ContextMenuStrip)
                                newNodes.Add(addNode)

                                noAmplifiers += 1
                                addNode.GenerateAmpToolTip()
                            Else
                                'Not a DALROTO speaker
                                addNode.ImageKey = "Amp"
                                addNode.SelectedImageKey = "Amp"
                                addNode.ImageIndex = SystemView.ImageList.Images.IndexOfKey("Amp")
                                addNode.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("Amp")
                                addNode.ContextMenuStrip = CType(addNode._ScannedSourceContextMenuStrip, ContextMenuStrip)
                                addNode.Type = CSpeakerTreeNode.NodeType.SourceNode
                                newNodes.Add(addNode)

                                addNode.GenerateSourceToolTip()
                            End If
                        End If
                    End If
                Next

                If newNodes.Count > 0 Then
                    ' New nodes are added in one AddRange so the tree updates once.
                    networkTreeNodes.Nodes.AddRange(newNodes.ToArray)
                    networkTreeNodes.Expand()
                End If

                Dim tmpCSpeakerTreeNode As CSpeakerTreeNode
                Dim tmpCNDevice As RCData.CNDevice
                ' For each speaker, source and network node whose first MAC matches a passed
                ' device, a changed IPConflict is copied over. A conflicting node is marked not OK
                ' with its menu disabled; a cleared one goes back online with its menu enabled.
                For Each tmpCSpeakerTreeNode In SystemView.Nodes("Speaker System").Nodes
                    If TypeOf tmpCSpeakerTreeNode.MyObject Is RCData.IAmp Then
                        Dim tmpRCDataObj As RCData.IAmp = tmpCSpeakerTreeNode.MyObject
                        For Each tmpCNDevice In NetworkDevices
                            If tmpCNDevice.MAC = tmpRCDataObj.MACAddress(0) Then
                                'Amplifier is still here.
                                If tmpRCDataObj.IPConflict <> tmpCNDevice.IPConflict Then
                                    tmpRCDataObj.IPConflict = tmpCNDevice.IPConflict
                                    If tmpCNDevice.IPConflict Then
                                        tmpCSpeakerTreeNode.AmpNotOK()
                                        tmpCSpeakerTreeNode.ContextMenuStrip.Enabled = False
                                    Else
                                        tmpCSpeakerTreeNode.AmpOnline()
                                        tmpCSpeakerTreeNode.ContextMenuStrip.Enabled = True
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next

                For Each tmpCSpeakerTreeNode In SystemView.Nodes("Sources").Nodes
                    If TypeOf tmpCSpeakerTreeNode.MyObject Is RCData.IAmp Then
                        Dim tmpRCDataObj As RCData.IAmp = tmpCSpeakerTreeNode.MyObject
                        For Each tmpCNDevice In NetworkDevices
                            If tmpCNDevice.MAC = tmpRCDataObj.MACAddress(0) Then
                                'Amplifier is still here.
                                If tmpRCDataObj.IPConflict <> tmpCNDevice.IPConflict Then
                                    tmpRCDataObj.IPConflict = tmpCNDevice.IPConflict
                                    If tmpCNDevice.IPConflict Then
                                        tmpCSpeakerTreeNode.AmpNotOK()
                                        tmpCSpeakerTreeNode.ContextMenuStrip.Enabled = False
                                    Else
                                        tmpCSpeakerTreeNode.AmpOnline()
                                        tmpCSpeakerTreeNode.ContextMenuStrip.Enabled = True
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next

                For Each tmpCSpeakerTreeNode In SystemView.Nodes("Network").Nodes
                    If TypeOf tmpCSpeakerTreeNode.MyObject Is RCData.IAmp Then
                        Dim tmpRCDataObj As RCData.IAmp = tmpCSpeakerTreeNode.MyObject
                        For Each tmpCNDevice In NetworkDevices
                            If tmpCNDevice.MAC = tmpRCDataObj.MACAddress(0) Then
                                'Amplifier is still here.
                                If tmpRCDataObj.IPConflict <> tmpCNDevice.IPConflict Then
                                    tmpRCDataObj.IPConflict = tmpCNDevice.IPConflict
                                    If tmpCNDevice.IPConflict Then
                                        tmpCSpeakerTreeNode.AmpNotOK()
                                        tmpCSpeakerTreeNode.ContextMenuStrip.Enabled = False
                                    Else
                                        tmpCSpeakerTreeNode.AmpOnline()
                                        tmpCSpeakerTreeNode.ContextMenuStrip.Enabled = True
                                    End If
                                End If
                                Exit For
                            End If
                        Next
                    End If
                Next

                'Check for disappeared amplifiers.
                Dim tmpCount As Integer = SystemView.Nodes("Network").Nodes.Count
                Dim tmpCounter As Integer = 0
                While tmpCounter < tmpCount
                    Dim tmpCSpeakerTreeNode2 As CSpeakerTreeNode = SystemView.Nodes("Network").Nodes(tmpCounter)
                    If TypeOf tmpCSpeakerTreeNode2.MyObject Is RCData.IAmp Then
                        Dim tmpRCDataObj As RCData.IAmp = tmpCSpeakerTreeNode2.MyObject
                        Dim stillOnNetwork As Boolean = False
                        For Each tmpCNDevice In NetworkDevices
                            If tmpCNDevice.MAC = tmpRCDataObj.MACAddress(0) Then
                                stillOnNetwork = True
                                Exit For
                            End If
                        Next
                        If stillOnNetwork Then
                            'Amplifier is still here.
                            tmpCounter += 1
                        Else
                            'Remove me.
                            SystemView.Nodes("Network").Nodes.RemoveAt(tmpCounter)
                            tmpCount -= 1
                        End If
                    End If
                End While

                SystemView.ResumeLayout()

            Catch
            End Try
        End If
    End Sub
#End Region

End Class

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

#Region "Network"

    'Manually scans the network for devices
    Private Sub ManualNetworkScan()
        ' Runs on the UI thread. Unlike AutoNetworkScan it compares MACs with the model (HasMAC,
        ' HasSourceMAC) rather than with tree nodes, and it rebuilds the Network node from
        ' nothing.
        If SystemView.Nodes.ContainsKey("Network") Then

            scanningNetwork = True

            Dim newNetworkAmps As New List(Of RCData.CNDevice)
            Dim AllNetworkAmps As ICollection(Of RCData.CNDevice)
            Try
                AllNetworkAmps = Logic.CommController.GetDevices()
            Catch
                MsgBox("There was an error detecting CalriLix devices on the network. Please check your " + _
                       "network settings in DALROTO Preferences and try again.")
                Exit Sub
            End Try

            ' noDevicesMsg is shown when the comm layer knows no devices at all.
            If AllNetworkAmps.Count = 0 Then
                MsgBox(noDevicesMsg, MsgBoxStyle.MsgBoxSetForeground)
                Exit Sub
            End If

            For Each NetworkDevice As RCData.CNDevice In AllNetworkAmps
                If Not (Logic.SpeakerSystem.HasMAC(NetworkDevice.MAC) Or Logic.HasSourceMAC(NetworkDevice.MAC)) Then newNetworkAmps.Add(NetworkDevice)
            Next

            Dim networkMainNode As CSpeakerTreeNode = SystemView.Nodes("Network")

            If newNetworkAmps.Count > 0 Then
                Me.SuspendLayout()

                ' ClearNetworkNodes disposes the old scanned units before new ones are made.
                ClearNetworkNodes()

                'add speakers
                Dim iCount As Int32 = 0
                Dim newNetworkAmp As RCData.CNDevice
                Dim SNMPString As String = ""
                Dim newNodes As New List(Of CSpeakerTreeNode)
                ' Speakers are inserted at iCount and sources appended, so speakers come first in
                ' the order found. For example, found order S1, A1, S2 (S for source, A for amp)
                ' gives A1, S1, S2.
                For Each newNetworkAmp In newNetworkAmps
                    Dim newSpeaker As CSpeakerTreeNode

                    ' Devices that do not answer the SNMP query get no node and no warning.
                    If Logic.CommController.GetSNMPString(newNetworkAmp.IP, _
                                                          "1.3.6.1.2.1.1.1.0", _
                                                          SNMPString) Then
                        Dim newAmp As RCData.IAmp = RCData.AmpFactory.CreateUnit(newNetworkAmp.MAC, _
                                                                                 Logic.CommController)
                        If newAmp IsNot Nothing Then ''Add a source or amplifier
                            newSpeaker = New CSpeakerTreeNode(newAmp)
                            newSpeaker.Name = newAmp.Name
                            newSpeaker.Text = newAmp.Name

                            If RCData.Utils.IsDALROTO(SNMPString) Then
                                newAmp.SetSerialMACs(Logic.CommController.SerialAdapterMAC())
                                If Not (TypeOf (newAmp) Is RCData.IIconyx) Then
                                    Logic.CommController.CreateSerialObject(newNetworkAmp.MAC)
                                End If
                                newSpeaker.ImageKey = "Speaker"
                                newSpeaker.SelectedImageKey = "Speaker"
                                newSpeaker.ImageIndex = SystemView.ImageList.Images.IndexOfKey("Speaker")
                                newSpeaker.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("Speaker")
                                newSpeaker.Type = CSpeakerTreeNode.NodeType.AmpNode
                                newSpeaker.ContextMenuStrip = newSpeaker._ScannedAmpContextMenuStrip
                                newNodes.Insert(iCount, newSpeaker)
                                iCount += 1
                                newSpeaker.GenerateAmpToolTip()
                            Else
                                newSpeaker.ImageKey = "Amp"
                                newSpeaker.SelectedImageKey = "Amp"
                                newSpeaker.ImageIndex = SystemView.ImageList.Images.IndexOfKey("Amp")
                                newSpeaker.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("Amp")
                                newSpeaker.ContextMenuStrip = newSpeaker._ScannedSourceContextMenuStrip
                                newSpeaker.Type = CSpeakerTreeNode.NodeType.SourceNode
                                newNodes.Add(newSpeaker)
                                newSpeaker.GenerateSourceToolTip()
                            End If
                        Else ''Not an Amp or Pre-amp
                            ' When the factory returns Nothing for a device that has a real,
                            ' reachable address and a MAC that starts with neither listed prefix,
                            ' the user is warned about another PC.
                            If newNetworkAmp.IP <> "0.0.0.0" And Logic.CommController.IsIPReachable(newNetworkAmp.IP.Split(".".ToCharArray, StringSplitOptions.RemoveEmptyEntries)) And Not newNetworkAmp.MAC.StartsWith("001bde") And Not newNetworkAmp.MAC.StartsWith("00602b") Then
                                MsgBox("Another PC may be on the network running DALROTO or CalriLix Discovery. It is advised to shut this down " & _
                                       "on the other machine in order to not cause device addressing conflicts.", MsgBoxStyle.OkOnly, "Warning!")
                            End If
                        End If
                    End If
                Next
                networkMainNode.Nodes.AddRange(newNodes.ToArray)
                networkMainNode.Expand()
                Me.ResumeLayout()
            End If

            'loop through system and update IP conflict states
            Me.SuspendLayout()
            Dim anAmpNode As CSpeakerTreeNode
            For Each anAmpNode In SystemView.Nodes("Speaker System").Nodes
                If TypeOf (anAmpNode.MyObject) Is RCData.IAmp Then
                    Dim anAmp As RCData.IAmp = anAmpNode.MyObject
                    For Each netAmp As RCData.CNDevice In AllNetworkAmps
                        If netAmp.MAC = anAmp.MACAddress(0) Then
                            If anAmp.IPConflict <> netAmp.IPConflict Then
                                anAmp.IPConflict = netAmp.IPConflict
                                If netAmp.IPConflict Then
                                    anAmpNode.AmpNotOK()
                                    anAmpNode.ContextMenuStrip.Enabled = False
                                Else
                                    anAmpNode.AmpOnline()
                                    anAmpNode.ContextMenuStrip.Enabled = True
                                End If
                            End If
                            Exit For
                        End If
                    Next
                End If
            Next

            For Each sourceNode As CSpeakerTreeNode In SystemView.Nodes("Sources").Nodes
                If TypeOf (sourceNode.MyObject) Is RCData.IAmp Then
                    Dim source As RCData.IAmp = sourceNode.MyObject
                    For Each Netsource As RCData.CNDevice In AllNetworkAmps
                        If Netsource.MAC = source.MACAddress(0) Then
                            If source.IPConflict <> Netsource.IPConflict Then
                                source.IPConflict = Netsource.IPConflict
                                If Netsource.IPConflict Then
                                    sourceNode.AmpNotOK()
                                    sourceNode.ContextMenuStrip.Enabled = False
                                Else
                                    sourceNode.AmpOnline()
                                    sourceNode.ContextMenuStrip.Enabled = True
                                End If
                            End If
                            Exit For
                        End If
                    Next
                End If
            Next

            For Each networkNode As CSpeakerTreeNode In SystemView.Nodes("Network").Nodes
                If TypeOf (networkNode.MyObject) Is RCData.IAmp Then
                    Dim networkSource As RCData.IAmp = networkNode.MyObject
                    For Each Netsource As RCData.CNDevice In AllNetworkAmps
                        If Netsource.MAC = networkSource.MACAddress(0) Then
                            If networkSource.IPConflict <> Netsource.IPConflict Then
                                networkSource.IPConflict = Netsource.IPConflict
                                If Netsource.IPConflict Then
                                    networkNode.AmpNotOK()
                                    networkNode.ContextMenuStrip.Enabled = False
                                Else
                                    networkNode.AmpOnline()
                                    networkNode.ContextMenuStrip.Enabled = True
                                End If
                            End If
                            Exit For
                        End If
                    Next
                End If
            Next
            Me.ResumeLayout()

            ' Devices were new but none produced a node, so the user is offered the network
            ' connections panel. The default button is No.
            If networkMainNode.Nodes.Count = 0 And newNetworkAmps.Count > 0 Then
                If MsgBox(noDevicesReadMsg, MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.MsgBoxSetForeground, "DALROTO") = MsgBoxResult.Yes Then
                    Process.Start("ncpa.cpl")
                End If
            End If

            scanningNetwork = False
        End If
    End Sub

    Private Sub ClearNetworkNodes()
        ' Disposes each scanned unit before the nodes are cleared; nodes without an object are
        ' skipped.
        Dim networkMainNode As CSpeakerTreeNode = SystemView.Nodes("Network")
        If Not Equals(networkMainNode, Nothing) Then
            For Each node As CSpeakerTreeNode In networkMainNode.Nodes
                If Not Equals(node.MyObject, Nothing) Then CType(node.MyObject, RCData.IAmp).Dispose()
            Next
            networkMainNode.Nodes.Clear()
        End If
    End Sub


#End Region

#Region "Add Groups"

    Private Sub AddArrayButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddArrayButton.ButtonClick, AddEmptyArrayStripButton.Click
        ' The button's main part and its first menu item both add an empty IC array.
        AddNewGroup(True)
    End Sub

    Private Sub AddGroupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddGroupButton.Click
        ' Holding Ctrl while clicking makes an IC array instead of a plain group.
        AddNewGroup(My.Computer.Keyboard.CtrlKeyDown)
    End Sub

    ''' <summary>
    ''' The model object, tile and tree node all get the same generated name, because later lookups
    ''' go by name. The name is returned so GroupSelectedItems can find the new group.
    ''' </summary>
    Private Function AddNewGroup(Optional ByVal isICArray As Boolean = False) As String
        Dim newGroupName As String = Nothing
        Dim newGroup As IGroup = Nothing
        If isICArray Then
            newGroupName = GetNextGenericName("IC_Array")
            newGroup = New CICArray(newGroupName)
        Else
            newGroupName = GetNextGenericName("Group")
            newGroup = New CGroup(newGroupName)
        End If

        ' New groups take the power-on delay from the preferences.
        newGroup.PowerOnDelay = MainPreferences.PowerOnDelay

        Dim GroupUI As New Group(newGroup)

        Dim newGroupNode As New CSpeakerTreeNode(newGroup)
        newGroupNode.Name = newGroupName
        newGroupNode.Text = newGroupName
        If isICArray Then
            newGroupNode.ImageKey = "ICArray"
            newGroupNode.SelectedImageKey = "ICArray"
            newGroupNode.ImageIndex = SystemView.ImageList.Images.IndexOfKey("ICArray")
            newGroupNode.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("ICArray")
        Else
            newGroupNode.ImageKey = "Group"
            newGroupNode.SelectedImageKey = "Group"
            newGroupNode.ImageIndex = SystemView.ImageList.Images.IndexOfKey("Group")
            newGroupNode.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("Group")
        End If
        newGroupNode.ContextMenuStrip = newGroupNode._GroupNodeContextMenustrip
        ' The group is added to the model root before its node and tile exist.
        Logic.SpeakerSystem.AddToGroup(newGroup)

        SystemView.Nodes("Speaker System").Nodes.Add(newGroupNode)

        AddGroupUI(GroupUI, True)

        SetProjectDirty()

        newGroupNode.EnsureVisible()
        SystemView.SelectedNode = newGroupNode

        Return newGroupName
    End Function

    Private Function GetNextGenericName(ByVal StartName As String) As String
        ' Returns StartName if it is free, else StartName--N with the smallest N from 2 up. With
        ' "Group" and "Group--2" taken it returns "Group--3". Only names in the speaker system are
        ' checked.
        Dim NameLetter As Int32 = 2
        If Not Logic.SpeakerSystem.HasName(StartName) Then
            Return StartName
        Else
            StartName &= "--"
            While Logic.SpeakerSystem.HasName(StartName & NameLetter.ToString)
                NameLetter += 1
            End While
            Return StartName & NameLetter
        End If
    End Function

    Private Sub AddAmpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddAmpButton.Click
        AddVirtualSpeakers()
    End Sub

    Private Sub AddVirtualSpeakers()

        NewSpkrLeft = 0
        NewSpkrTop = 0

        SpeakerMenu = BuildNewSpeakerMenu()

        ' The handler is attached only while the dialog is open and is removed before the dialog
        ' is disposed.
        AddHandler SpeakerMenu.AddSpeakers, AddressOf AddSpeakers

        SpeakerMenu.ShowDialog()

        RemoveHandler SpeakerMenu.AddSpeakers, AddressOf AddSpeakers

        SpeakerMenu.Dispose()

    End Sub

    Private Function BuildNewSpeakerMenu() As AddNewSpeakerMenu
        ' A fresh dialog on every call.
        Dim AddNewSpeakerMenuInstance As New AddNewSpeakerMenu
        Return AddNewSpeakerMenuInstance
    End Function ' End BuildNewSpeakerMenu

    ''' <summary>
    ''' Adds Amount offline units of model Type. Each gets model data, a generic name, a node under
    ''' Speaker System shown offline, and a tile placed in rows across the canvas.
    ''' </summary>
    Private Sub AddSpeakers(ByVal Amount As Integer, ByVal Type As String)
        Cursor = Cursors.WaitCursor

        For i As Int32 = 1 To Amount

            Dim newBWUnit As RCData.IAmp = RCData.AmpFactory.CreateUnit(Type, NewestBinFileVersion)
            newBWUnit.CommController = Logic.CommController
            newBWUnit.UnitModel = Type
            newBWUnit.DSPversion = NewestBinFileVersion

            Dim NewNodeheader As String = Type

            ' Every type containing "IC" becomes a single-channel array. The driver count, array
            ' type and node header are taken from the type string below.
            If Type.Contains("IC") Then
                newBWUnit.ChannelNames = {"Output"}
                newBWUnit.SpeakerNames = {"Output"}
                newBWUnit.Channels = 1

                ' To make sure that the default json DSP value is loaded when adding the driver, 
                'just force that version here and override the actual newest version.  
                newBWUnit.DSPversion = "v2.08"

                Select Case Type
                    ' The first digits pick the array: IC24R gets 24 drivers. Prefixes are tested
                    ' from IC8 up, and "IC16R" does not start with "IC8".
                    Case "IC8R", "IC16R", "IC24R", "IC32R", "IC48", "IC64"
                        newBWUnit.UnitModel = "IconyxR"
                        If Type.StartsWith("IC8") Then
                            DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.IC8
                            DirectCast(newBWUnit, RCData.IIconyx).Drivers = 8
                        ElseIf Type.StartsWith("IC16") Then
                            DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.IC16
                            DirectCast(newBWUnit, RCData.IIconyx).Drivers = 16
                        ElseIf Type.StartsWith("IC24") Then
                            DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.IC24
                            DirectCast(newBWUnit, RCData.IIconyx).Drivers = 24
                        ElseIf Type.StartsWith("IC32") Then
                            DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.IC32
                            DirectCast(newBWUnit, RCData.IIconyx).Drivers = 32
                        ElseIf Type.StartsWith("IC48") Then
                            DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.IC48
                            DirectCast(newBWUnit, RCData.IIconyx).Drivers = 48
                        ElseIf Type.StartsWith("IC64") Then
                            DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.IC64
                            DirectCast(newBWUnit, RCData.IIconyx).Drivers = 64
                        End If
                    ' These two types take their driver count from their second number: IC16/8R
                    ' gets 8, IC32/16R gets 16.
                    Case "IC16/8R"
                        newBWUnit.UnitModel = "IC16/8R"
                        DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.IC168
                        DirectCast(newBWUnit, RCData.IIconyx).Drivers = 8
                    Case "IC32/16R"
                        newBWUnit.UnitModel = "IC32/16R"
                        DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.IC3216
                        DirectCast(newBWUnit, RCData.IIconyx).Drivers = 16
                    Case "ICLive8R", "ICLive16R", "ICLive24R"
                        newBWUnit.UnitModel = "ICLiveR"
                        ' Select Case True takes the first Case that is true, so the substrings
                        ' are tested in the order 8, 16, 24.
                        Select Case True
                            Case Type.Contains("8")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICLive8
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 8
                                NewNodeheader = "ICLiveR Single"
                            Case Type.Contains("16")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICLive16
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 16
                                NewNodeheader = "ICLiveR Dual"
                            Case Type.Contains("24")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICLive24
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 24
                                NewNodeheader = "ICLiveR Triple"
                        End Select
                    Case "ICLiveHybrid24R"
                        newBWUnit.UnitModel = "ICLiveR"
                        Select Case Type.Contains("24")
                            Case True
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICLiveHybrid24
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 24
                                NewNodeheader = "ICLiveR Fixed Triple"
                        End Select
                    ' Matched on the ending. The "d" keeps "ICSquared48R" out of the 8-driver
                    ' case, since it ends in "48R", not "d8R". Headers count drivers in eights: 48
                    ' drivers give "IC²R x 6".
                    Case "ICSquared8R", "ICSquared16R", "ICSquared24R", "ICSquared32R", "ICSquared40R", "ICSquared48R", "ICSquared64R", "ICSquared80R", "ICSquared96R"
                        newBWUnit.UnitModel = "ICSquaredR"
                        Select Case True
                            Case Type.EndsWith("d8R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICSquared8
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 8
                                NewNodeheader = "IC²R x 1"
                            Case Type.EndsWith("d16R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICSquared16
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 16
                                NewNodeheader = "IC²R x 2"
                            Case Type.EndsWith("d24R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICSquared24
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 24
                                NewNodeheader = "IC²R x 3"
                            Case Type.EndsWith("d32R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICSquared32
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 32
                                NewNodeheader = "IC²R x 4"
                            Case Type.EndsWith("d40R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICSquared40
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 40
                                NewNodeheader = "IC²R x 5"
                            Case Type.EndsWith("d48R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICSquared48
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 48
                                NewNodeheader = "IC²R x 6"
                            Case Type.EndsWith("d64R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICSquared64
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 64
                                NewNodeheader = "IC²R x 8"
                            Case Type.EndsWith("d80R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICSquared80
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 80
                                NewNodeheader = "IC²R x 10"
                            Case Type.EndsWith("d96R")
                                DirectCast(newBWUnit, RCData.IIconyx).RHArray.ArrayType = RHArrayType.ICSquared96
                                DirectCast(newBWUnit, RCData.IIconyx).Drivers = 96
                                NewNodeheader = "IC²R x 12"
                        End Select
                End Select
            End If
            ' ParseUnitModel runs only after model, drivers and array type are set.
            newBWUnit.ParseUnitModel()

            ''This Name will be updated in NeoUnit_ParamXX and figured out based on direction and position of other drivers
            newBWUnit.Name = GetNextGenericName(NewNodeheader)

            ' Each unit is added before the next one is named, so GetNextGenericName sees it. A
            ' batch of three IC8R gives "IC8R", "IC8R--2", "IC8R--3".
            Logic.SpeakerSystem.AddToGroup(newBWUnit)


            Dim AmpNode As New CSpeakerTreeNode(newBWUnit)

            AmpNode.Name = newBWUnit.Name
            AmpNode.Text = newBWUnit.Name
            AmpNode.ImageKey = "Speaker"
            AmpNode.SelectedImageKey = "Speaker"
            AmpNode.ImageIndex = SystemView.ImageList.Images.IndexOfKey("Speaker")
            AmpNode.SelectedImageIndex = SystemView.ImageList.Images.IndexOfKey("Speaker")
            AmpNode.ContextMenuStrip = AmpNode._AmpOnNetworkContextMenuStrip

            AmpNode.GenerateAmpToolTip()


            SystemView.SuspendLayout()
            SystemView.Nodes("Speaker System").Nodes.Add(AmpNode)
            ' Virtual units start offline; they have no device behind them.
            AmpNode.AmpOffline()
            AmpNode.EnsureVisible()
            SystemView.ResumeLayout()

            Dim newSpeakerUI As Amp = New Amp(newBWUnit)

            newSpeakerUI.SyncAmpControls()

            ' Tiles fill rows from left to right, and a new row starts when the next tile would
            ' overhang by more than a quarter of its width. On a 1000-wide canvas with 300-wide
            ' tiles the lefts are 0, 300 and 600; then 900 + 225 > 1000 moves the fourth tile to
            ' the next row.
            newSpeakerUI.Left = NewSpkrLeft
            newSpeakerUI.Top = NewSpkrTop
            NewSpkrLeft += newSpeakerUI.Width
            If NewSpkrLeft + (newSpeakerUI.Width * 0.75) > SystemGrouping.Width Then
                NewSpkrTop += newSpeakerUI.Height
                NewSpkrLeft = 0
            End If

            'AddSpeaker rules
            If ConnectModeButton.Checked
                newSpeakerUI.ViewModeChanged(ConnectModeButton.Text)

            ElseIf ControlModeButton.Checked
                newSpeakerUI.ViewModeChanged(ControlModeButton.Text)

            ElseIf MonitorModeButton.Checked
                newSpeakerUI.ViewModeChanged(MonitorModeButton.Text)

            End If

            AddAmpUI(newSpeakerUI, True)

        Next 'End For

        ' Marked dirty once per batch, not once per unit.
        SetProjectDirty()
        Cursor = Cursors.Default
    End Sub ' End AddSpeakers

#End Region


#Region "Source DragDrop"

    ''' <summary>
    ''' Is called when source has been dragged outside of the DALROTO workspace or dropped out of bounds.
    ''' </summary>
    Private Sub SystemView_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SystemView.DragLeave

    End Sub

    ''' <summary>
    ''' The Grouping control won't drag and drop with the source nodes, so the source nodes have to be dragged inside the system view.
    ''' </summary>
    Private Sub SystemView_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles SystemView.ItemDrag

    End Sub

#End Region

End Class

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

#Region "Members"

#End Region 'Members

#Region "Methods"

#Region "Child Forms"

    Private Sub ScanAndBuildICArrays() Handles SystemView.BuildArraysRequest
        ' The dialog gets the whole business logic. Only a non-Cancel result replaces the model
        ' with its newSystem, passing Nothing for the sources.
        ArrayBuilder = New GroupScan(Logic)
        Dim result As Windows.Forms.DialogResult = ArrayBuilder.ShowDialog()
        If result <> System.Windows.Forms.DialogResult.Cancel Then
            Logic.InitializeDeviceCollections(ArrayBuilder.newSystem, Nothing)
            OpenProgress = New OpenWidgetProgress()
            OpenProgress.Cursor = Cursors.WaitCursor
            OpenProgress.Show(Me)
            OpenProgress.CurrentObjLabel.Text = "Clearing System..."
            OpenProgress.CurrentObjLabel.Refresh()
            ' Same rebuild as OpenProject, except that tiles are laid out fresh
            ' (PopulateContainer(False)) and values are always pulled from the devices.
            ClearSystem()
            OpenProgress.CurrentObjLabel.Text = "Setting up networking..."
            OpenProgress.CurrentObjLabel.Refresh()
            Logic.SpeakerSystem.checkAssignedIPs(Logic.CommController)
            OpenProgress.CurrentObjLabel.Text = "Setting up tree view..."
            OpenProgress.CurrentObjLabel.Refresh()
            SystemView.SuspendLayout()
            SystemView.RefreshSpeakers(Logic.SpeakerSystem, True)
            SystemView.RefreshSources(Logic.Sources, True)
            ClearNetworkNodes()
            SystemView.ResumeLayout()
            SystemGrouping.SuspendLayout()
            PopulateContainer(False)
            AddSystemGroup()
            SystemGrouping.ResumeLayout()

            Logic.SpeakerSystem.RaiseSyncStart()

            _PullWorker = New System.ComponentModel.BackgroundWorker
            _PullWorker.WorkerSupportsCancellation = True
            _PullWorker.WorkerReportsProgress = True
            ' Pull only: the new model comes from the devices, so there is nothing to push.
            _PullWorker.RunWorkerAsync()

            ConnectModeButton.Checked = False
            ControlModeButton.Checked = False
            MonitorModeButton.Checked = True
            RaiseEvent ViewModeChanged(MonitorModeButton.Text)
            SystemGrouping.ViewModeChanged(MonitorModeButton.Text)
            Select Case _AccessLevel
                Case AccessLevel.DesignerLevel
                    SetDesignerMode()
                Case AccessLevel.OperatorLevel
                    SetOperatorMode()
                Case AccessLevel.SupervisorLevel
                    SetSupervisorMode()
            End Select
            OpenProgress.Text = "Syncing..."
            OpenProgress.CurrentObjLabel.Text = "Syncing to system. Please wait..."
            OpenProgress.ObjectProgress.Visible = False
            OpenProgress.ObjectProgress.Value = 0
            OpenProgress.Refresh()
            Application.DoEvents()
            ' Same sync limits as OpenProject: 8 s and then 10 s per amp.
            Wait(2000)
            Try
                Dim ampc As Integer = Logic.SpeakerSystem.GetTotalAmps
                Dim starttime As Date = Date.Now
                While Logic.SpeakerSystem.Syncing
                    Application.DoEvents()
                    Wait(100)
                    If (Date.Now - starttime).TotalSeconds > 8 * ampc Then
                        Exit While
                    End If
                End While
                starttime = Date.Now
                While Not Logic.CommController.SetSNMPQueueEmpty
                    Application.DoEvents()
                    Wait(100)
                    If (Date.Now - starttime).TotalSeconds > 10 * ampc Then
                        Exit While
                    End If
                End While

            Catch ex As Exception

            End Try

            ' Each top-level CICArray with members copies its first member's settings into itself.
            For i As Integer = 0 To Logic.SpeakerSystem.ObjectCount - 1
                If TypeOf Logic.SpeakerSystem.Item(i) Is CICArray Then
                    Dim ic As CICArray = CType(Logic.SpeakerSystem.Item(i), CICArray)
                    If ic.ObjectCount > 0 Then
                        ic.CopyAmpToMe(ic.Item(0))
                    End If
                End If
            Next
            ' Variables are registered only after the sync wait.
            Logic.SpeakerSystem.RegisterVariables()
            OpenProgress.Close()
            Application.DoEvents()
            Logic.StartCheckThreads()
        End If
    End Sub

    Private Sub ArrayBuilderScan() Handles ArrayBuilder.ScanButtonClicked

        If ArrayBuilder IsNot Nothing Then
        End If
    End Sub

#End Region 'Child Forms
    Private Sub SystemView_ScanNetwork() Handles SystemView.ScanNetworkRequest
        Me.Cursor = Cursors.WaitCursor
        ' Waits for a running scan to finish, pumping messages every 5 ms, before starting a
        ' manual scan.
        While scanningNetwork
            Application.DoEvents()
            Wait(5)
        End While
        ManualNetworkScan()
        Me.Cursor = Cursors.Default
    End Sub


    Private Sub SystemView_AddNewSpeaker() Handles SystemView.AddNewSpeaker
        AddVirtualSpeakers()
    End Sub

    Private Sub NodeNameChanged(ByVal OldName As String, ByVal NewName As String) Handles SystemView.NodeNameChanged
        'First we rename the group user control itself
        For Each obj As Control In SystemGrouping.Controls
            If obj.Name = OldName Then
                Dim objToAlter As SystemGroupItem = obj
                objToAlter.Name = NewName
                If TypeOf objToAlter Is Amp Then
                    CType(objToAlter, Amp).TinyPanel.NameLabel.Text = NewName
                    CType(objToAlter, Amp).BigPanel.NameLabel.Text = NewName
                    CType(objToAlter, Amp).BigPanel.NameText.Text = NewName
                    CType(objToAlter, Amp).RoutingPanel.NameLabel.Text = NewName
                ElseIf TypeOf objToAlter Is Source Then
                    CType(objToAlter, Source).BigPanel.NameLabel.Text = NewName
                    CType(objToAlter, Source).RoutingPanel.NameLabel.Text = NewName
                ElseIf TypeOf objToAlter Is Group Then
                    CType(objToAlter, Group).TinyPanel.NameLabel.Text = NewName
                    CType(objToAlter, Group).BigPanel.NameLabel.Text = NewName
                    CType(objToAlter, Group).BigPanel.NameText.Text = NewName
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Always a plain group, whatever keys are held.
    ''' </summary>
    Private Sub AddGroupRequest() Handles SystemView.AddNewGroup
        AddNewGroup(False)
    End Sub

    Private Sub SystemView_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles SystemView.AfterLabelEdit
        Dim NewName As String = e.Label
        Dim nod As CSpeakerTreeNode = e.Node
        Dim OldName As String

        ' Accepts the label only if the name is unused in the speaker system, is not empty or
        ' "Speaker System", and the node is not the root; otherwise the edit is cancelled. e.Label
        ' is Nothing when nothing was typed, and VB treats Nothing = "" as True, so that is
        ' rejected too.
        If Not Logic.SpeakerSystem.HasName(NewName) And _
          Not NewName = "" And _
          Not NewName = Nothing And _
          Not NewName = "Speaker System" And _
          Not e.Node.Name = "Speaker System" And _
          Not nod.Type = CSpeakerTreeNode.NodeType.RootNode Then
            'try setting name in actual object
            Dim lspkobj As IAdjustable = nod.MyObject
            OldName = lspkobj.Name
            ' The model is renamed first, then the node. Amps and sources also write the name to
            ' their device, groups only refresh their grouping, and finally the tile is renamed.
            lspkobj.Name = NewName

            'rename node
            nod.Name = NewName
            nod.Text = NewName
            If nod.Type = CSpeakerTreeNode.NodeType.AmpNode Then
                Dim amp As IAmp = CType(lspkobj, IAmp)
                amp.WriteName()

                nod.UpdateAmpGrouping()
                nod.GenerateAmpToolTip()
            ElseIf nod.Type = CSpeakerTreeNode.NodeType.SourceNode Then
                Dim source As IAmp = CType(lspkobj, IAmp)
                source.WriteName()

                nod.GenerateSourceToolTip()
            ElseIf nod.Type = CSpeakerTreeNode.NodeType.GroupNode Then
                nod.UpdateGroupGrouping()
            End If
            NodeNameChanged(OldName, NewName)
        Else
            e.CancelEdit = True
        End If
    End Sub

    Private Sub NewSpeakerAdded(ByRef NewAmp As IAmp) Handles SystemView.NewSpeakerAdded
        ' Keeps the unit's own name if free, else a "--N" name; the name is written to the device
        ' before the tile is made.
        NewAmp.Name = GetNextGenericName(NewAmp.Name)
        NewAmp.WriteName()

        Dim NewAmpItem As New Amp(NewAmp)
        AddAmpUI(NewAmpItem, True)
        SetProjectDirty()
    End Sub

    Private Sub NewSourceAdded(ByRef NewSource As IAmp) Handles SystemView.NewSourceAdded
        ' Renames only when the name clashes with the speaker system. The suffix then checks only
        ' source names, starting at 1, so "Mixer" becomes "Mixer--1" unless a source already has
        ' that name.
        If Logic.SpeakerSystem.HasName(NewSource.Name) Then
            Dim i As Integer = 1
            While (Logic.HasSourceName(NewSource.Name & "--" & i.ToString))
                i = i + 1
            End While
            NewSource.Name = NewSource.Name & "--" & i
            NewSource.WriteName()

        End If
        Logic.AddSource(NewSource)
        Dim newsrc As New Source(NewSource)
        AddSourceUI(newsrc)
        SetProjectDirty()
    End Sub

    Private Sub MovedSourceAround(ByRef SourceMoved As IAmp, ByVal NewPosn As Integer) Handles SystemView.MovedSourceAround
        ' Keeps Logic.Sources in the same order as the tree after a drag.
        Logic.Sources.Remove(CType(SourceMoved, CSource))
        Logic.Sources.Insert(NewPosn, CType(SourceMoved, CSource))
    End Sub

    Private Sub DeleteNode(ByRef NodeToDelete As CSpeakerTreeNode) Handles SystemView.DeleteNode
        ' The tile is found by the node's name. DeleteItemUI removes the tile, the model object
        ' and the matching tree nodes. The root node is never deleted.
        Select Case NodeToDelete.Type
            Case CSpeakerTreeNode.NodeType.AmpNode
                Dim AmpItem As Amp = CType(SystemGrouping.Controls.Item(NodeToDelete.Name), Amp)
                DeleteItemUI(AmpItem)

            Case CSpeakerTreeNode.NodeType.GroupNode
                Dim GroupItem As Group = CType(SystemGrouping.Controls.Item(NodeToDelete.Name), Group)
                DeleteItemUI(GroupItem)

            Case CSpeakerTreeNode.NodeType.SourceNode
                Dim SourceItem As Source = CType(SystemGrouping.Controls.Item(NodeToDelete.Name), Source)
                DeleteItemUI(SourceItem)
            Case CSpeakerTreeNode.NodeType.RootNode
                Exit Sub
        End Select
        NodeToDelete.Remove()
        ' ByRef, so the caller's reference is cleared as well.
        NodeToDelete = Nothing
    End Sub

    Private Sub UpdateNodeDSP(ByRef NodeToUpdate As CSpeakerTreeNode) Handles SystemView.UpdateNodeDSP
        ' The node's tooltip is rebuilt after the firmware dialog, since the versions may have
        ' changed.
        UpdateDSP(NodeToUpdate.MyObject)
        NodeToUpdate.GenerateAmpToolTip()
    End Sub

    Private Sub UpdateNodeMicro(ByRef NodeToUpdate As CSpeakerTreeNode) Handles SystemView.UpdateNodeMicro
        UpdateMicro(NodeToUpdate.MyObject)
        NodeToUpdate.GenerateAmpToolTip()
    End Sub

    ' An amp node's GFB items do what its tile's do, refusal of a grouped amp included.
    Private Sub NodeGFB(ByRef NodeToUse As CSpeakerTreeNode, ByVal Import As Boolean) Handles SystemView.NodeGFB
        Dim AmpItem As Amp = CType(SystemGrouping.Controls.Item(NodeToUse.Name), Amp)
        If Import Then AmpItem.TinyPanelContextMenuStrip_ImportFromGFBClicked() Else AmpItem.TinyPanelContextMenuStrip_ExportToGFBClicked()
    End Sub

    Private Sub ControlInSysTune(ByRef NodeToControl As CSpeakerTreeNode, ByVal Controlled As Boolean) Handles SystemView.ControlNodeInSysTune
        ' Tile looked up by the node's name; no tile means no change.
        Dim UIObj As SystemGroupItem = SystemGrouping.Controls.Item(NodeToControl.Name)
        If Not UIObj Is Nothing Then
            ControlInSysTune_ItemClicked(UIObj, Controlled)
        End If
    End Sub

    Sub AddSystemGroup()
        ' Idempotent: runs only while no "All Loudspeakers" tile exists. The model root is renamed
        ' and its tile hides the controls that do not apply to the root.
        If Not SystemGrouping.Controls.ContainsKey("All Loudspeakers") Then

            Logic.SpeakerSystem.Name = "All Loudspeakers"

            Dim MainGroup As New Group(Logic.SpeakerSystem)
            ' Errors while hiding panel parts are swallowed so the tile is still added.
            Try
                MainGroup.TinyPanel.SignalPresentButton.Visible = False
                MainGroup.TinyPanel.WinkButton.Visible = False
                MainGroup.BigPanel.NameBoxLabel.Visible = False
                MainGroup.BigPanel.NameText.Visible = False
                MainGroup.BigPanel.ToggleLEDButton.Visible = False
                MainGroup.BigPanel.ToggleLEDLabel.Visible = False
                MainGroup.TinyPanelContextMenuStrip.DeleteItem.Visible = False
                MainGroup.TinyPanelContextMenuStrip.Seperator.Visible = False
                MainGroup.Location = Logic.SpeakerSystem.FormLocation
                MainGroup.BigPanel.NameLabel.Text = "All Loudspeakers"
                MainGroup.TinyPanel.NameLabel.Text = "All Loudspeakers"


            Catch

            End Try

            ' IsNew False: the root tile is not brought to the front.
            AddGroupUI(MainGroup, False)
            If SystemView.Nodes.ContainsKey("Speaker System") Then
                ' The "Speaker System" tree root is bound to the model root and loses its context
                ' menu.
                CType(SystemView.Nodes.Item("Speaker System"), CSpeakerTreeNode).MyObject = Logic.SpeakerSystem
                CType(SystemView.Nodes.Item("Speaker System"), CSpeakerTreeNode).ContextMenuStrip = Nothing
            End If
        End If
    End Sub

    Private Sub DeleteItemUI(ByRef ItemToDelete As SystemGroupItem)
        ' Removing the item from the selection first is what lets DeleteItemsUI finish its loop.
        ' A tile deleted from the tree need not be selected.
        If SystemGrouping.SelectedItem.Contains(ItemToDelete) Then SystemGrouping.SelectedItem.Remove(ItemToDelete)
        ' A group first hands its members to the root, so deleting a group never deletes what it
        ' holds.
        Select Case True
            Case TypeOf ItemToDelete Is Amp
                DeleteAmpUI(CType(ItemToDelete, Amp))
            Case TypeOf ItemToDelete Is Group
                MoveDeletedGroupsItemsToMain(CType(ItemToDelete, Group))
                DeleteGroupUI(CType(ItemToDelete, Group))
            Case TypeOf ItemToDelete Is Source
                DeleteSourceUI(CType(ItemToDelete, Source))
        End Select
    End Sub

    Private Sub DeleteItemsUI()
        ' Works through the selection until it is empty. DeleteItemUI removes normal items from
        ' it; the All Loudspeakers tile is deselected and removed by hand, since otherwise the
        ' loop would never end.
        While SystemGrouping.SelectedItem.Count > 0
            Dim sgi As SystemGroupItem = SystemGrouping.SelectedItem.Item(0)
            If sgi IsNot SystemGrouping.Controls.Item("All Loudspeakers") Then
                DeleteItemUI(sgi)
            Else
                sgi.SetContextMenuStrip(False, True)
                sgi.Selected = False
                SystemGrouping.SelectedItem.Remove(sgi)
            End If
        End While
    End Sub

    ''' <summary>
    ''' These put a tile on the canvas under its object's name (every lookup is
    ''' SystemGrouping.Controls(name)) and join its events to the form's handlers. Amp, Group and
    ''' Source redeclare the SystemGroupItem events, so the handlers are joined on the concrete
    ''' type; selection, moving and the CalriLix Tx/Rx choice go to the canvas. A tile the user
    ''' has just made comes to the front.
    ''' </summary>
    Private Sub AddAmpUI(ByVal Item As Amp, ByVal IsNew As Boolean)
        ' The tile's Name must equal the unit's name for every later lookup.
        Item.Name = Item.myAmp.Name
        AddHandler Item.ItemPowerClicked, AddressOf PowerStatusUpdates
        AddHandler Item.ItemMuteClicked, AddressOf MuteStatusUpdates
        AddHandler Item.ItemSaveClicked, AddressOf SaveButtonUpdates
        AddHandler Item.ItemDoubleClicked, AddressOf Item_DoubleClicked
        AddHandler Item.ItemClosed, AddressOf Item_Closed
        AddHandler Item.ControlInSysTune, AddressOf ControlInSysTune_ItemClicked
        AddHandler Item.CopyItem, AddressOf CopyItem
        AddHandler Item.PasteItem, AddressOf PasteSelectItem
        AddHandler Item.DeleteItem, AddressOf DeleteItemUI
        AddHandler Item.DeleteItems, AddressOf DeleteItemsUI
        AddHandler Item.GroupItems, AddressOf GroupSelectedItems
        AddHandler Item.ReplaceAmp, AddressOf ReplaceAmp
        AddHandler Item.UpdateAmpDSP, AddressOf UpdateDSP
        AddHandler Item.UpdateAmpMicro, AddressOf UpdateMicro
        AddHandler Item.WidgetNameChanged, AddressOf SystemView.ChangeNodeName
        AddHandler Item.ItemMoving, AddressOf SystemGrouping.Item_Moving
        AddHandler Item.ItemMoved, AddressOf SystemGrouping.Item_Moved
        AddHandler Item.ItemMouseDown, AddressOf SystemGrouping.Item_Moved
        AddTileUI(Item, IsNew)
    End Sub

    Private Sub AddGroupUI(ByVal Item As Group, ByVal IsNew As Boolean)
        ' Groups get the amp handlers except ReplaceAmp and the firmware updates.
        Item.Name = Item.myGroup.Name
        AddHandler Item.ItemPowerClicked, AddressOf PowerStatusUpdates
        AddHandler Item.ItemMuteClicked, AddressOf MuteStatusUpdates
        AddHandler Item.ItemSaveClicked, AddressOf SaveButtonUpdates
        AddHandler Item.ItemDoubleClicked, AddressOf Item_DoubleClicked
        AddHandler Item.ItemClosed, AddressOf Item_Closed
        AddHandler Item.ControlInSysTune, AddressOf ControlInSysTune_ItemClicked
        AddHandler Item.CopyItem, AddressOf CopyItem
        AddHandler Item.PasteItem, AddressOf PasteSelectItem
        AddHandler Item.DeleteItem, AddressOf DeleteItemUI
        AddHandler Item.DeleteItems, AddressOf DeleteItemsUI
        AddHandler Item.GroupItems, AddressOf GroupSelectedItems
        AddHandler Item.WidgetNameChanged, AddressOf SystemView.ChangeNodeName
        AddHandler Item.ItemMoving, AddressOf SystemGrouping.Item_Moving
        AddHandler Item.ItemMoved, AddressOf SystemGrouping.Item_Moved
        AddHandler Item.ItemMouseDown, AddressOf SystemGrouping.Item_Moved
        AddTileUI(Item, IsNew)
    End Sub

    Private Sub AddSourceUI(ByVal Item As Source)
        ' Sources get no power, mute, save, copy or paste handlers, only moving and the Tx/Rx
        ' routing choice; they are always treated as new.
        Item.Name = Item.myAmp.Name
        AddHandler Item.ItemDoubleClicked, AddressOf Item_DoubleClicked
        AddHandler Item.DeleteItem, AddressOf DeleteItemUI
        AddHandler Item.DeleteItems, AddressOf DeleteItemsUI
        AddHandler Item.ItemMoving, AddressOf SystemGrouping.Item_Moving
        AddHandler Item.ItemMoved, AddressOf SystemGrouping.Item_Moved
        AddHandler Item.ItemMouseDown, AddressOf SystemGrouping.Item_Moved
        AddHandler Item.TxSelected, AddressOf SystemGrouping.SrcTxSelected
        AddHandler Item.RxSelected, AddressOf SystemGrouping.RxSelected
        AddTileUI(Item, True)
    End Sub

    Private Sub AddTileUI(ByVal Item As SystemGroupItem, ByVal IsNew As Boolean)
        ' Lets a tile refuse a name that is already used by any speaker-system item or any source.
        Item.NameInUse = Function(NewName As String) Logic.SpeakerSystem.HasName(NewName) OrElse Logic.HasSourceName(NewName)
        AddHandler Item.ItemSelected, AddressOf SystemGrouping.Item_Selected
        AddHandler Item.ItemDeselected, AddressOf SystemGrouping.Item_Deselected
        SystemGrouping.Controls.Add(Item)
        ' A tile takes the form's current access-level mode as it is added.
        Select Case _AccessLevel
            Case AccessLevel.DesignerLevel : Item.SetDesignerMode()
            Case AccessLevel.OperatorLevel : Item.SetOperatorMode()
            Case AccessLevel.SupervisorLevel : Item.SetSupervisorMode()
        End Select
        If IsNew Then
            Item.BringToFront()
            SystemGrouping.RedrawCanvas()
        End If
    End Sub

    ''' <summary>
    ''' These take a tile off the canvas, its object out of the model (its group, or the sources)
    ''' and its node out of the tree. "All Loudspeakers" is the speaker system itself and belongs to
    ''' no group. The device object is not disposed here: RCData's check thread may still be polling
    ''' it (an Iconyx closes its semaphore on Dispose).
    ''' </summary>
    Private Sub DeleteAmpUI(ByVal Item As Amp)
        ' Tile, tree nodes and dirty marker first, then the unit leaves its owning group.
        RemoveTileUI(Item)
        RemoveFromModel(Item.myAmp)
        ' The unit outlives its tile: a pull started for it still raises its end on its own thread.
        Item.myAmp = Nothing
    End Sub

    Private Sub DeleteGroupUI(ByVal Item As Group)
        ' The members are not moved here; DeleteItemUI has already moved them to the root before
        ' calling this.
        RemoveTileUI(Item)
        RemoveFromModel(Item.myGroup)
    End Sub

    Private Sub DeleteSourceUI(ByVal Item As Source)
        RemoveTileUI(Item)
        ' Sources live only in Logic.Sources, never in a group.
        Logic.Sources.Remove(CType(Item.myAmp, CSource))
    End Sub

    Private Sub RemoveTileUI(ByVal Item As SystemGroupItem)
        ' Nodes named like the tile are removed anywhere except directly under Network, so a
        ' scanned device with the same name stays listed.
        If Item.Name <> "All Loudspeakers" Then
            For Each node As TreeNode In SystemView.Nodes.Find(Item.Name, True)
                If node.Parent IsNot SystemView.Nodes("Network") Then node.Remove()
            Next
        End If
        ' Dispose takes the tile off the canvas after it has destroyed the tile's window. Taken off
        ' first, a tile leaving the canvas that OpenProject disables became enabled and was
        ' repainted at once on Mono, without a parent (Source's Paint handler reads its canvas).
        Item.Dispose()
        SetDirty()
    End Sub

    Private Sub RemoveFromModel(ByVal Obj As IAdjustable)
        ' The root is never removed. An object whose parent is not a group is taken from the root.
        If Obj Is Logic.SpeakerSystem OrElse Obj.Name = "All Loudspeakers" Then Return
        Dim Owner As IGroup = TryCast(Obj.Parent, IGroup)
        If Owner Is Nothing Then Owner = Logic.SpeakerSystem
        Owner.DelFromGroup(Obj)
    End Sub

    Private Sub MoveDeletedGroupsItemsToMain(ByRef GroupToDelete As Group)
        ' Always takes member 0 until the group is empty. Each member is shown, deselected, added
        ' to the root before it leaves the group, and its tree node is moved to the root.
        While GroupToDelete.myGroup.ObjectCount > 0
            Dim RemovedObject As IAdjustable = GroupToDelete.myGroup.Item(0)
            Dim RemovedItem As SystemGroupItem = SystemGrouping.Controls.Item(GroupToDelete.myGroup.Item(0).Name)
            RemovedItem.Visible = True
            RemovedItem.Selected = False

            Logic.SpeakerSystem.AddToGroup(RemovedObject)
            GroupToDelete.myGroup.DelFromGroup(RemovedObject)
            SystemView.MoveItemsNodeToRoot(RemovedObject)
            RemovedObject.UpdateGrouping()
        End While
        ' In-use flags are recomputed once after all members have moved.
        Logic.SpeakerSystem.EnforceGroupInUseAttribute()
    End Sub


    Sub PopulateContainer(ByVal UseStoredLocation As Boolean)
        Dim Path() As String
        ReDim Path(0)
        ' The path starts at the root tile's name and grows by one name per level during the
        ' recursion.
        Path(0) = "All Loudspeakers" ' All Group Tree path
        SystemGrouping.ItemTop = 0
        ' Fresh layout starts 180 pixels in; PutInPlace starts every later row at 0.
        SystemGrouping.ItemLeft = 180

        ' Progress steps: every model object plus every source, so 6 objects and 2 sources give 8.
        Dim TotalObjects As Integer = Me.Logic.SpeakerSystem.GetTotalObjects + Me.Logic.Sources.Count

        If TotalObjects <> 0 And Not IsNothing(OpenProgress) Then
            OpenProgress.ObjectProgress.Maximum = TotalObjects
            OpenProgress.ObjectProgress.Value = 0
        End If

        'Add all group objects to all group
        AddAmpsFromGroup(Logic.SpeakerSystem, Path, UseStoredLocation)

        If Not IsNothing(SystemGrouping.BackgroundPanel) Then
            ' Keeps the background panel behind the tiles just added.
            SystemGrouping.BackgroundPanel.SendToBack()
        End If

        For Each Item As IAmp In Logic.Sources
            If Not IsNothing(OpenProgress) Then
                OpenProgress.CurrentObjLabel.Text = "Opening: " & Item.Name
                OpenProgress.CurrentObjLabel.Refresh()
            End If
            Dim NewSource As New Source(Item)
            If UseStoredLocation Then
                ' Sources go to their saved location, or to the next free spot on a fresh layout.
                NewSource.Location = NewSource.myAmp.FormLocation
            Else
                PutInPlace(NewSource)
            End If

            AddSourceUI(NewSource)
            If Not IsNothing(OpenProgress) Then
                OpenProgress.ObjectProgress.Value += 1
            End If
        Next
    End Sub

    Private Sub AddAmpsFromGroup(ByVal SrcGroup As IGroup, ByVal Path() As String, ByVal UseStoredLocation As Boolean)
        Dim LenOfArray As Integer = Path.Length
        ' tempArray is Path plus one slot, which is overwritten with each child's name to give
        ' that child's full path, for example {"All Loudspeakers", "G1"} plus "Amp3".
        Dim tempArray() As String = Array.CreateInstance(GetType(String), 0)
        Array.Resize(tempArray, Path.Length + 1)
        Path.CopyTo(tempArray, 0)
        For i As Integer = 0 To SrcGroup.ObjectCount - 1
            If TypeOf SrcGroup.Item(i) Is IAmp Then
                Dim Amp As IAmp = CType(SrcGroup.Item(i), IAmp)
                If Not IsNothing(OpenProgress) Then
                    OpenProgress.CurrentObjLabel.Text = "Opening: " & Amp.Name
                    OpenProgress.CurrentObjLabel.Refresh()
                End If
                Dim NewAmp As New Amp(Amp)
                AddAmpUI(NewAmp, False)
                tempArray(LenOfArray) = Amp.Name
                ' Items go back where they were saved, nested ones too (a closed group places none of
                ' its members), and nested items are moved into their parent group's control.
                If UseStoredLocation Then NewAmp.Location = CType(NewAmp.myAmp, IAmp).FormLocation
                ' A path of length 1 means SrcGroup is the root, so its children stay on the
                ' canvas. Deeper children are moved into their group's tile without enforcing
                ' in-use flags.
                If Not Path.Length = 1 Then
                    MoveObjToGroup(Amp.Name, SrcGroup.Name, tempArray, False)
                ElseIf Not UseStoredLocation Then
                    PutInPlace(NewAmp)

                End If

                ' Presets are imported only for live IIconyx units and only when preset download
                ' was chosen.
                If TypeOf Amp Is IIconyx AndAlso push_Iconyx_presets AndAlso DirectCast(Amp, IIconyx).Alive Then
                    NewAmp.ImportPresets(Nothing)
                End If
                If Not IsNothing(OpenProgress) Then
                    OpenProgress.ObjectProgress.Value += 1
                End If
            ElseIf TypeOf SrcGroup.Item(i) Is IGroup Then
                Dim Grp As IGroup = CType(SrcGroup.Item(i), IGroup)
                If Not IsNothing(OpenProgress) Then
                    OpenProgress.CurrentObjLabel.Text = "Opening: " & Grp.Name
                    OpenProgress.CurrentObjLabel.Refresh()
                End If
                Dim NewGroup As New Group(Grp)
                tempArray(LenOfArray) = Grp.Name
                AddGroupUI(NewGroup, False)
                If Not Path.Length = 1 Then
                    ' Nested groups are moved with enforcement on, unlike amps.
                    MoveObjToGroup(Grp.Name, SrcGroup.Name, tempArray, True)
                ElseIf UseStoredLocation Then
                    NewGroup.Location = NewGroup.myGroup.FormLocation
                Else
                    PutInPlace(NewGroup)
                End If

                If Not IsNothing(OpenProgress) Then
                    OpenProgress.ObjectProgress.Value += 1
                End If
                ' Depth-first, after the group's own tile exists, so MoveObjToGroup can find that
                ' tile for the members.
                AddAmpsFromGroup(Grp, tempArray, UseStoredLocation)
            End If
        Next
        ' Controls.Item gives Nothing when no tile has the group's name. Otherwise the group's
        ' flags are enforced and its tile syncs connect and control data after all its members
        ' exist.
        Dim grptosync As Group = CType(SystemGrouping.Controls.Item(SrcGroup.Name), Group)
        If Not IsNothing(grptosync) Then
            SrcGroup.EnforceGroupInUseAttribute()
            grptosync.SyncGroupConnectData()
            grptosync.SyncGroupControlData()
        End If
    End Sub

    Private Sub PutInPlace(ByVal Item As SystemGroupItem)
        ' Same row filling as AddSpeakers, but measured against the form's width with no overhang
        ' allowance. With a form 1000 wide and tiles 300 wide the lefts are 180 and 480; then 780
        ' + 300 > 1000 starts a new row at 0.
        Item.Top = SystemGrouping.ItemTop
        Item.Left = SystemGrouping.ItemLeft
        SystemGrouping.ItemLeft += Item.Width
        If (SystemGrouping.ItemLeft + Item.Width) > Me.Width Then
            SystemGrouping.ItemTop += Item.Height
            SystemGrouping.ItemLeft = 0
        End If
    End Sub


    Private Sub SystemGrouping_NodeDropped(ByRef DroppedNode As CSpeakerTreeNode, ByVal DroppedAt As System.Drawing.Point) Handles SystemGrouping.NodeDropped
        Dim nodeobject As IAmp = TryCast(DroppedNode.MyObject, IAmp)
        ' Units in IP conflict cannot be dropped.
        If nodeobject IsNot Nothing AndAlso nodeobject.IPConflict = True Then
            Exit Sub
        End If
        ' Only nodes from the Network list become project items; drops from other trees do nothing
        ' here.
        If DroppedNode.Parent.Equals(SystemView.Nodes("Network")) Then
            Dim Size As System.Drawing.Size
            scanningNetwork = True
            Me.Cursor = Cursors.WaitCursor

            Dim obj As IAmp = DroppedNode.MyObject

            If DroppedNode.Type = CSpeakerTreeNode.NodeType.AmpNode Then
                ' The unit gets a free name written to the device and a fresh serial object. Its
                ' tile is centred on the drop point, then clamped to non-negative coordinates: a
                ' 200×100 tile dropped at (50,30) goes to (−50,−20) and then (0,0).
                obj.Name = GetNextGenericName(obj.Name)
                obj.WriteName()
                Logic.CommController.DestroySerialObject(obj.MACAddress(0))
                Logic.CommController.CreateSerialObject(obj.MACAddress(0))
                DroppedNode.Name = obj.Name
                DroppedNode.Text = obj.Name
                Dim NewAmp As New Amp(obj)
                Size = New Drawing.Size(NewAmp.Width / 2, NewAmp.Height / 2)
                NewAmp.Location = DroppedAt - Size
                If NewAmp.Location.X < 0 Then
                    NewAmp.Location = New Drawing.Point(0, NewAmp.Location.Y)
                End If
                If NewAmp.Location.Y < 0 Then
                    NewAmp.Location = New Drawing.Point(NewAmp.Location.X, 0)
                End If


                ' Marked alive and added to the model root.
                NewAmp.myAmp.Alive = True
                NewAmp.myAmp.Killed = False
                Logic.SpeakerSystem.AddToGroup(NewAmp.myAmp)

                ' A conflict only shows a red status. Otherwise variables are registered, a serial
                ' object is created and the pull thread starts.
                If NewAmp.myAmp.IPConflict Then
                    NewAmp.UpdateStatus(Color.Red, "IP conflict!", "A conflict has been detected on IP address: " & NewAmp.myAmp.IPAddress.ToString())
                Else
                    NewAmp.myAmp.RegisterVariables()
                    Logic.CommController.CreateSerialObject(obj.MACAddress(0))
                    NewAmp.myAmp.StartPullThread()
                End If
                If TypeOf NewAmp.myAmp Is IIconyx Then
                End If
                SystemGrouping.SuspendLayout()
                AddAmpUI(NewAmp, True)

                SystemGrouping.ResumeLayout()
                SystemView.SuspendLayout()
                ' The node moves from Network to Speaker System with the on-network menu.
                SystemView.Nodes.Item("Network").Nodes.Remove(DroppedNode)
                SystemView.Nodes("Speaker System").Nodes.Add(DroppedNode)
                DroppedNode.ContextMenuStrip = DroppedNode._AmpOnNetworkContextMenuStrip
                DroppedNode.EnsureVisible()
                SystemView.ResumeLayout()
            ElseIf DroppedNode.Type = CSpeakerTreeNode.NodeType.SourceNode Then
                ' Same clash rule as NewSourceAdded.
                If Logic.SpeakerSystem.HasName(obj.Name) Then
                    Dim i As Integer = 1
                    While (Logic.HasSourceName(obj.Name & "--" & i.ToString))
                        i = i + 1
                    End While
                    obj.Name = obj.Name & "--" & i
                    obj.WriteName()

                End If
                Dim newsrc As New Source(obj)
                Size = New Drawing.Size(newsrc.Width / 2, newsrc.Height / 2)
                newsrc.Location = DroppedAt - Size

                If newsrc.Location.X < 0 Then
                    newsrc.Location = New Drawing.Point(0, newsrc.Location.Y)
                End If
                If newsrc.Location.Y < 0 Then
                    newsrc.Location = New Drawing.Point(newsrc.Location.X, 0)
                End If


                Logic.AddSource(obj)
                SystemGrouping.SuspendLayout()
                AddSourceUI(newsrc)

                SystemGrouping.ResumeLayout()
                SystemView.SuspendLayout()
                SystemView.Nodes("Network").Nodes.Remove(DroppedNode)
                SystemView.Nodes("Sources").Nodes.Add(DroppedNode)
                DroppedNode.ContextMenuStrip = DroppedNode._SourceOnNetworkContextMenuStrip
                DroppedNode.EnsureVisible()
                SystemView.ResumeLayout()
            End If


            ' Reapplies a pending Tx selection, for a speaker or a source, and redraws the routing
            ' canvas.
            If Not SystemGrouping._TxSelectedSpkr Is Nothing Then
                SystemGrouping.SpkrTxSelected(SystemGrouping._TxSelectedSpkr, SystemGrouping._TxSelectedNum)
                SystemGrouping.RedrawCanvas()
            ElseIf Not SystemGrouping._TxSelectedSrc Is Nothing Then
                SystemGrouping.SrcTxSelected(SystemGrouping._TxSelectedSrc, SystemGrouping._TxSelectedNum)
                SystemGrouping.RedrawCanvas()
            End If
            Me.Cursor = Cursors.Default
            ' Selection goes back to the Network root node.
            SystemView.SelNode = SystemView.Nodes("Network")
            SetDirty()
            scanningNetwork = False
        End If
    End Sub
#End Region 'Methods

End Class

Partial Public Class SpeakerNetForm
    Inherits System.Windows.Forms.Form

    Private Sub MoveObjToGroup(ByVal ObjName As String, ByVal NewGroupName As String, ByVal ObjPath() As String, Optional ByVal Enforce As Boolean = True)


        ' Nothing names are ignored.
        If Equals(ObjName, Nothing) Or Equals(NewGroupName, Nothing) Then Exit Sub


        ' Pauses the automatic scan while tiles and trees change.
        scanningNetwork = True

        Dim sourceItem As SystemGroupItem = DirectCast(SystemGrouping.Controls.Item(ObjName), SystemGroupItem)
        Dim destinationGroup As Group
        ' "Speaker System" is the tree name of the root, and its tile is "All Loudspeakers".
        If Equals(NewGroupName, "Speaker System") Then
            destinationGroup = DirectCast(SystemGrouping.Controls.Item("All Loudspeakers"), Group)
        Else
            destinationGroup = DirectCast(SystemGrouping.Controls.Item(NewGroupName), Group)
        End If

        ' Moving to the root makes the tile a full-size, visible item at (0,0).
        If NewGroupName.Equals("Speaker System") Then
            sourceItem.Location = New Point(0, 0)
            sourceItem.SetForSmall()
            sourceItem.Visible = True
            sourceItem.AmTiny = False
            sourceItem.Selected = False

            SystemGrouping.CNCanvas.Visible = False

            SystemGrouping.showCanvas = True
        Else 'put tiny item in group
            ' Into a group the tile shrinks. It is hidden if the group is closed; otherwise the
            ' group rearranges its visible children.
            sourceItem.SetForTiny()

            If Not destinationGroup.GroupOpen Then
                sourceItem.Visible = False

                destinationGroup.ShiftKids()

                SystemGrouping.CNCanvas.Visible = False
                SystemGrouping.showCanvas = False

            Else 'Dest group is open, shift other items 
                destinationGroup.ShiftKids()

                If destinationGroup.Selected Then
                    destinationGroup.Selected = True
                Else
                    destinationGroup.Selected = False
                End If
                SystemGrouping.showCanvas = True
            End If
            sourceItem.AmTiny = True

            ' When this tile is an IC array's only member, the array's sync is awaited. For units
            ' that are not new boards, OutSelect(1) swaps 4 and 6 (other values stay). The unit's
            ' settings are then copied into the array.
            If TypeOf destinationGroup.myGroup Is CICArray And destinationGroup.myGroup.ObjectCount = 1 Then


                destinationGroup.Cursor = Cursors.WaitCursor
                While destinationGroup.myGroup.Syncing
                    Application.DoEvents()
                    Wait(100)
                End While
                destinationGroup.Cursor = Cursors.Default


                'set input to match existing inputs
                If Not CType(sourceItem.MyObject, RCData.IIconyx).IsNewBoard(0) Then
                    If CType(sourceItem.MyObject, RCData.IAmp).MainInputSelect.OutSelect(1) = 4 Then
                        CType(sourceItem.MyObject, RCData.IAmp).MainInputSelect.OutSelect(1) = 6
                    ElseIf CType(sourceItem.MyObject, RCData.IAmp).MainInputSelect.OutSelect(1) = 6 Then
                        CType(sourceItem.MyObject, RCData.IAmp).MainInputSelect.OutSelect(1) = 4
                    End If
                End If

                destinationGroup.myGroup.CopyAmpToMe(CType(sourceItem.MyObject, RCData.IAmp))
            End If
        End If

        ' LEDs are refreshed over the whole model, since the move can change any ancestor.
        UpdatePowerLEDs(Logic.SpeakerSystem)
        UpdateMuteLEDs(Logic.SpeakerSystem)
        ' The Enforce flag lets PopulateContainer skip the check for each amp during loading.
        If Enforce Then Logic.SpeakerSystem.EnforceGroupInUseAttribute()
        If Not Equals(SystemGrouping.Controls.Item("All Loudspeakers"), Nothing) Then
            DirectCast(SystemGrouping.Controls.Item("All Loudspeakers"), Group).SyncGroupConnectData()
            DirectCast(SystemGrouping.Controls.Item("All Loudspeakers"), Group).SyncGroupControlData()
        End If
        SystemGrouping.RedrawCanvas()

        'remove from network tree if there
        If TypeOf sourceItem Is Amp Then
            If SystemView.Nodes.Item("Network") IsNot Nothing Then
                Dim NTNode As CSpeakerTreeNode = DirectCast(SystemView.Nodes.Item("Network"), CSpeakerTreeNode)
                If NTNode.HasMACInTree(DirectCast(sourceItem, Amp).myAmp.MACAddress(0)) Then
                    NTNode.RemoveNodeByMAC(DirectCast(sourceItem, Amp).myAmp.MACAddress(0))
                End If
            End If

        End If
        scanningNetwork = False


    End Sub
    Private Sub UpdatePowerLEDs(ByRef group As IGroup)
        ' Top-down: each group recomputes and refreshes its tile, then recurses into child groups.
        group.CheckPowerStatus()
        Dim GroupPan As Group

        GroupPan = DirectCast(SystemGrouping.Controls.Item(group.Name), Group)
        If Not Equals(GroupPan, Nothing) Then GroupPan.UpdatePowerLEDs()
        For j = 0 To group.ObjectCount - 1
            If TypeOf group(j) Is IGroup Then UpdatePowerLEDs(CType(group(j), CGroup))
        Next
    End Sub
    Private Sub UpdateMuteLEDs(ByRef group As IGroup)
        ' Same walk as UpdatePowerLEDs, for mute.
        group.CheckAllMuteStatus()
        Dim GroupPan As Group

        GroupPan = DirectCast(SystemGrouping.Controls.Item(group.Name), Group)
        If Not Equals(GroupPan, Nothing) Then GroupPan.UpdateMuteLEDs()
        For j = 0 To group.ObjectCount - 1
            If TypeOf group(j) Is IGroup Then UpdateMuteLEDs(CType(group(j), IGroup))
        Next
    End Sub

    Private Sub UpdateSaveButtons(ByRef group As IGroup)
        Dim GroupPan As Group
        Dim saveIsOn As Boolean = False

        ' A group's save button is on if any direct member's button is on, after child groups have
        ' been updated, and the scan stops at the first one found. A group without a tile is
        ' skipped together with everything below it.
        GroupPan = DirectCast(SystemGrouping.Controls.Item(group.Name), Group)
        If Not Equals(GroupPan, Nothing) Then
            For j = 0 To group.ObjectCount - 1
                Dim thisGroupPan As Group
                Dim thisAmpPan As Amp
                If TypeOf group(j) Is IGroup Then
                    UpdateSaveButtons(CType(group(j), IGroup))
                    thisGroupPan = DirectCast(SystemGrouping.Controls.Item(DirectCast(group(j), IGroup).Name), Group)
                    If Not Equals(thisGroupPan, Nothing) Then
                        If thisGroupPan.BigPanel.saveToDSPButton.Enabled Then
                            saveIsOn = True
                            Exit For
                        End If
                    End If
                ElseIf TypeOf group(j) Is IAmp Then
                    thisAmpPan = DirectCast(SystemGrouping.Controls.Item(DirectCast(group(j), IAmp).Name), Amp)
                    If Not Equals(thisAmpPan, Nothing) Then
                        If thisAmpPan.BigPanel.saveToDSPButton.Enabled Then
                            saveIsOn = True
                            Exit For
                        End If
                    End If
                End If
            Next
            GroupPan.BigPanel.saveToDSPButton.Enabled = saveIsOn
        End If
    End Sub

    Private Sub SystemGrouping_SelectedItemChanged(ByRef item As SystemGroupItem) Handles SystemGrouping.SelectedItemChanged
        ' No selection disables copy and paste everywhere. A selection enables copy on that tile,
        ' and paste on every amp and group tile once something has been copied.
        If item Is Nothing Then
            Me.CopyMenuItem.Enabled = False
            Me.PasteSelectMenuItem.Enabled = False
            For Each MyControl As Control In SystemGrouping.Controls
                If TypeOf MyControl Is Amp Then
                    DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.CopyItem.Enabled = False
                    DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.PasteAllItem.Enabled = False
                    DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.PasteSelectItem.Enabled = False
                    DirectCast(MyControl, Amp).multiSelectContextMenuStrip.PasteItems.Enabled = False
                    DirectCast(MyControl, Amp).RoutingPanel.RoutingContextMenuStrip.CopyItem.Enabled = False
                    DirectCast(MyControl, Amp).RoutingPanel.RoutingContextMenuStrip.PasteItem.Enabled = False
                End If
            Next
        Else
            Me.CopyMenuItem.Enabled = True
            If TypeOf item Is Amp Then
                DirectCast(item, Amp).TinyPanelContextMenuStrip.CopyItem.Enabled = True
                DirectCast(item, Amp).RoutingPanel.RoutingContextMenuStrip.CopyItem.Enabled = True
            ElseIf TypeOf item Is Group Then
                DirectCast(item, Group).TinyPanelContextMenuStrip.CopyItem.Enabled = True
            End If
            If SystemGrouping.CopyItem Is Nothing Then
                Me.PasteSelectMenuItem.Enabled = False
                For Each MyControl As Control In SystemGrouping.Controls
                    If TypeOf MyControl Is Amp Then
                        DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.PasteAllItem.Enabled = False
                        DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.PasteSelectItem.Enabled = False
                        DirectCast(MyControl, Amp).RoutingPanel.RoutingContextMenuStrip.PasteItem.Enabled = False
                        DirectCast(MyControl, Amp).multiSelectContextMenuStrip.PasteItems.Enabled = False
                    ElseIf TypeOf MyControl Is Group Then
                        DirectCast(MyControl, Group).TinyPanelContextMenuStrip.PasteAllItem.Enabled = False
                        DirectCast(MyControl, Group).TinyPanelContextMenuStrip.PasteSelectItem.Enabled = False
                        DirectCast(MyControl, Group).multiSelectContextMenuStrip.PasteItems.Enabled = False
                    End If
                Next
            Else
                Me.PasteSelectMenuItem.Enabled = True

                For Each MyControl As Control In SystemGrouping.Controls
                    If TypeOf MyControl Is Amp Then
                        DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.PasteAllItem.Enabled = True
                        DirectCast(MyControl, Amp).TinyPanelContextMenuStrip.PasteSelectItem.Enabled = True
                        DirectCast(MyControl, Amp).RoutingPanel.RoutingContextMenuStrip.PasteItem.Enabled = True
                        DirectCast(MyControl, Amp).multiSelectContextMenuStrip.PasteItems.Enabled = True
                    ElseIf TypeOf MyControl Is Group Then
                        DirectCast(MyControl, Group).TinyPanelContextMenuStrip.PasteAllItem.Enabled = True
                        DirectCast(MyControl, Group).TinyPanelContextMenuStrip.PasteSelectItem.Enabled = True
                        DirectCast(MyControl, Group).multiSelectContextMenuStrip.PasteItems.Enabled = True
                    End If
                Next
            End If
        End If
    End Sub

    Public Sub ReplaceAmp(ByRef OldAmp As IAmp, ByRef NewAmp As IAmp)
        ' Canvas, model, then the tree rebuilt from the model.
        SystemGrouping.ReplaceAmp(OldAmp, NewAmp)
        Logic.SpeakerSystem.ReplaceAmp(OldAmp, NewAmp)

        SystemView.RefreshSpeakers(Logic.SpeakerSystem, False)
    End Sub
    Private Sub Item_DoubleClicked(ByRef item As SystemGroupItem)

    End Sub
    Private Sub Item_Closed(ByRef item As SystemGroupItem)
        ' Redraws connections after a tile closes.
        SystemGrouping.RedrawCanvas()
    End Sub
    Public Sub CopyItem()
        ' Copy needs exactly one selected item.
        If SystemGrouping.SelectedItem.Count = 1 Then
            SystemGrouping.SetCopyItem()
            SystemGrouping_SelectedItemChanged(SystemGrouping.SelectedItem.Item(0))
        ElseIf SystemGrouping.SelectedItem.Count = 0 Then
            MsgBox("Please select an item to copy from.")
        Else
            MsgBox("Please select one item, not multiple, to copy from.")
        End If
    End Sub

    Private Sub CopyMenuItem_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles CopyMenuItem.Click
        CopyItem()
    End Sub
    Public Sub PasteSelectItem()
        Dim thisPasteSelect As New PasteSelectMenu
        Dim DSPcompatible As Boolean = True

        ' The paste dialog's options are narrowed by the copy source and by each target.
        ' DSPcompatible survives only for IIconyx to IIconyx or CICArray to CICArray copies; a
        ' copy between an amp and a group sets it False.
        If TypeOf SystemGrouping.CopyItem Is Amp Or TypeOf SystemGrouping.CopyItem.MyObject Is RCData.CICArray Then
            If TypeOf SystemGrouping.CopyItem.MyObject Is RCData.IAmp Then
                thisPasteSelect.DisableChecksAmp(CType(SystemGrouping.CopyItem, Amp))
            Else
                thisPasteSelect.DisableChecksGroup(CType(SystemGrouping.CopyItem, Group))
            End If
            DSPcompatible = DSPcompatible And (TypeOf SystemGrouping.CopyItem.MyObject Is RCData.IIconyx Or TypeOf SystemGrouping.CopyItem.MyObject Is RCData.CICArray)

        ElseIf TypeOf SystemGrouping.CopyItem Is Group Then
            thisPasteSelect.DisableChecksGroup(CType(SystemGrouping.CopyItem, Group))
            DSPcompatible = False
        End If

        For j = 0 To SystemGrouping.SelectedItem.Count - 1
            Dim thisItem As SystemGroupItem = SystemGrouping.SelectedItem.Item(j)
            If TypeOf thisItem Is Amp Then
                thisPasteSelect.DisableChecksAmp(CType(thisItem, Amp))
                If TypeOf SystemGrouping.CopyItem Is Group Then
                    DSPcompatible = False
                Else
                    DSPcompatible = DSPcompatible And TypeOf thisItem.MyObject Is RCData.IIconyx
                End If
            ElseIf TypeOf thisItem Is Group Then
                thisPasteSelect.DisableChecksGroup(CType(thisItem, Group))
                If TypeOf SystemGrouping.CopyItem Is Amp Then
                    DSPcompatible = False
                Else
                    DSPcompatible = DSPcompatible And TypeOf thisItem.MyObject Is RCData.CICArray
                End If
            End If
        Next

        ' Targets must be IIconyx with the same AmpModel and Drivers. Presets also need an equal
        ' SampleRate and DSP version, where the version is the four characters after the first, so
        ' "v2.08" gives 2.08.
        If DSPcompatible And TypeOf SystemGrouping.CopyItem.MyObject Is RCData.IIconyx Then
            Dim allSameDSP As Boolean = True
            Dim thisCopyItem As RCData.IAmp = CType(SystemGrouping.CopyItem, Amp).myAmp
            Dim newIsIconyx As Boolean = Not (CType(thisCopyItem, RCData.IIconyx).RHArray.ArrayTypeStr.Contains("Hybrid16") Or CType(thisCopyItem, RCData.IIconyx).RHArray.ArrayTypeStr.Equals("ICLLM8"))
            Dim thisCopyVersion As Double = ParseDouble(thisCopyItem.DSPversion.Substring(1, 4))
            For Each thisItem As Amp In SystemGrouping.SelectedItem

                If Not TypeOf thisItem.myAmp Is RCData.IIconyx Then
                    DSPcompatible = False
                Else
                    DSPcompatible = DSPcompatible And (thisCopyItem.AmpModel.Equals(thisItem.myAmp.AmpModel)) And (CType(thisCopyItem, RCData.IIconyx).Drivers = CType(thisItem.myAmp, RCData.IIconyx).Drivers)
                End If
                allSameDSP = allSameDSP And thisCopyItem.SampleRate = thisItem.myAmp.SampleRate
                Dim thisItemVersion As Double = ParseDouble(thisItem.myAmp.DSPversion.Substring(1, 4))
                allSameDSP = allSameDSP And Equals(thisCopyVersion, thisItemVersion)
                newIsIconyx = newIsIconyx And Not (CType(thisItem.myAmp, RCData.IIconyx).RHArray.ArrayTypeStr.Contains("Hybrid16") Or CType(thisItem.myAmp, RCData.IIconyx).RHArray.ArrayTypeStr.Equals("ICLLM8"))
            Next
            If DSPcompatible And newIsIconyx Then
                ' Preset options follow the copy source's model; "ICL-F" models also enable six
                ' specific preset checks.
                thisPasteSelect.SetForIC(thisCopyItem.AmpModel.Contains("ICL"))

                If thisCopyItem.AmpModel.Contains("ICL-F") Then
                    thisPasteSelect.CheckPreset1.Enabled = True
                    thisPasteSelect.CheckPreset2.Enabled = True
                    thisPasteSelect.CheckPreset3.Enabled = True
                    thisPasteSelect.CheckPreset11.Enabled = True
                    thisPasteSelect.CheckPreset12.Enabled = True
                    thisPasteSelect.CheckPreset13.Enabled = True
                End If

                ' A different layout keeps the other paste options but disables all presets.
                If Not allSameDSP Then
                    MsgBox("There are differences in the DSP layout between the source Amp and the destination Amp(s) such that Presets cannot be copied.")
                    thisPasteSelect.DisableAllPresets()
                End If

            ElseIf newIsIconyx Then  'the pasted device is an Iconyx but the copy source isn't so don't allow paste
                MsgBox("You are attempting to copy/paste between two different Iconyx/ICLive units of different types and/or driver amounts." & vbCrLf & _
                       "Only basic DALROTO attributes are available to paste.")
            Else
                MsgBox("An array you are attempting to copy/paste to or from isn't currently supported for beam steering." & vbCrLf & _
                       "Only basic DALROTO attributes are available to paste.")
            End If
        ElseIf DSPcompatible And TypeOf SystemGrouping.CopyItem.MyObject Is RCData.CICArray Then
            Dim allSameDSP As Boolean = True
            Dim thisCopyItem As RCData.CICArray = CType(SystemGrouping.CopyItem.MyObject, RCData.CICArray)
            Dim newIsIconyx As Boolean = Not (thisCopyItem.RHArray.ArrayTypeStr.Contains("Hybrid16") Or thisCopyItem.RHArray.ArrayTypeStr.Equals("ICLLM8"))
            Dim thisCopyVersion As Double = ParseDouble(thisCopyItem.DSPVersion.Substring(1, 4))
            For Each thisItem As SystemGroupItem In SystemGrouping.SelectedItem
                If Not TypeOf thisItem.MyObject Is RCData.CICArray Then
                    DSPcompatible = False
                Else
                    DSPcompatible = DSPcompatible And thisCopyItem.ICType.Equals(CType(thisItem.MyObject, RCData.CICArray).ICType) And thisCopyItem.Drivers = CType(thisItem.MyObject, RCData.CICArray).Drivers
                End If
                allSameDSP = allSameDSP And thisCopyItem.SampleRate = CType(thisItem.MyObject, RCData.CICArray).SampleRate And Not thisCopyItem.SampleRate = 0
                Dim thisItemVersion As Double = ParseDouble(CType(thisItem.MyObject, RCData.CICArray).DSPVersion.Substring(1, 4))
                allSameDSP = allSameDSP And Equals(thisCopyVersion, thisItemVersion) And thisCopyVersion > 0 And thisItemVersion > 0
                newIsIconyx = newIsIconyx And Not (CType(thisItem.MyObject, RCData.CICArray).RHArray.ArrayTypeStr.Contains("Hybrid16") Or CType(thisItem.MyObject, RCData.CICArray).RHArray.ArrayTypeStr.Equals("ICLLM8"))

            Next
            If DSPcompatible And newIsIconyx Then
                thisPasteSelect.SetForIC(thisCopyItem.ICType.StartsWith("ICL"))

                If thisCopyItem.ICType.StartsWith("ICL-F") Then
                    thisPasteSelect.CheckPreset1.Enabled = True
                    thisPasteSelect.CheckPreset2.Enabled = True
                    thisPasteSelect.CheckPreset3.Enabled = True
                    thisPasteSelect.CheckPreset11.Enabled = True
                    thisPasteSelect.CheckPreset12.Enabled = True
                    thisPasteSelect.CheckPreset13.Enabled = True
                End If

                If Not allSameDSP Then
                    MsgBox("There are differences in the DSP layout between the source Array and the destination Array(s) such that Presets cannot be copied.")
                    thisPasteSelect.DisableAllPresets()
                End If

            ElseIf newIsIconyx Then  'the pasted device is an Iconyx but the copy source isn't so don't allow paste
                MsgBox("You are attempting to copy/paste between two different Iconyx/ICLive units of different types and/or driver amounts." & vbCrLf & _
                       "Only basic DALROTO attributes are available to paste.")
            Else
                MsgBox("An array you are attempting to copy/paste to or from isn't currently supported for beam steering." & vbCrLf & _
                       "Only basic DALROTO attributes are available to paste.")
            End If
        End If

        ' Each selected amp or group receives the chosen settings, and its save-to-DSP button is
        ' enabled, since pasted values are not in flash yet. An exception ends the loop for the
        ' remaining targets.
        If thisPasteSelect.ShowDialog(Me) = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Try
                If TypeOf SystemGrouping.CopyItem Is Amp Then
                    For j = 0 To SystemGrouping.SelectedItem.Count - 1
                        If TypeOf SystemGrouping.SelectedItem(j) Is Amp Then
                            thisPasteSelect.PasteChecked(CType(SystemGrouping.CopyItem, Amp), CType(SystemGrouping.SelectedItem(j), Amp))
                            DirectCast(SystemGrouping.SelectedItem.Item(j), Amp).BigPanel.saveToDSPButton.Enabled = True
                        ElseIf TypeOf SystemGrouping.SelectedItem(j) Is Group Then
                            thisPasteSelect.PasteChecked(CType(SystemGrouping.CopyItem, Amp), CType(SystemGrouping.SelectedItem(j), Group))
                            DirectCast(SystemGrouping.SelectedItem.Item(j), Group).BigPanel.saveToDSPButton.Enabled = True
                        End If
                    Next
                ElseIf TypeOf SystemGrouping.CopyItem Is Group Then
                    For j = 0 To SystemGrouping.SelectedItem.Count - 1
                        If TypeOf SystemGrouping.SelectedItem(j) Is Amp Then
                            thisPasteSelect.PasteChecked(CType(SystemGrouping.CopyItem, Group), CType(SystemGrouping.SelectedItem(j), Amp))
                            DirectCast(SystemGrouping.SelectedItem.Item(j), Amp).BigPanel.saveToDSPButton.Enabled = True
                        ElseIf TypeOf SystemGrouping.SelectedItem(j) Is Group Then
                            thisPasteSelect.PasteChecked(CType(SystemGrouping.CopyItem, Group), CType(SystemGrouping.SelectedItem(j), Group))
                            DirectCast(SystemGrouping.SelectedItem.Item(j), Group).BigPanel.saveToDSPButton.Enabled = True
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
            Me.Cursor = Cursors.Default
        End If

        thisPasteSelect.Dispose()
    End Sub

    Private Sub PasteSelectMenuItem_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles PasteSelectMenuItem.Click
        PasteSelectItem()
    End Sub
    Private Sub UpdateDSP(ByRef AmpToUpdate As IAmp)
        ' Units with an empty first MAC are refused.
        If AmpToUpdate.MACAddress(0) = "" Then
            MsgBox("You cannot update the firmware on an unassigned device.")
            Exit Sub
        End If

        ' Updating is True only while the dialog is open.
        AmpToUpdate.Updating = True
        Dim UpdateForm As UpdateDSPFirmware = New UpdateDSPFirmware(AmpToUpdate)
        UpdateForm.ShowDialog(Me)

        AmpToUpdate.Updating = False
        ' The unit is fetched from the model again by MAC and its pull thread restarted. Mutes are
        ' cleared when the first sysDescr field is "RH", and a manual scan refreshes the Network
        ' tree.
        If Logic.SpeakerSystem.HasMAC(AmpToUpdate.MACAddress(0)) Then
            AmpToUpdate = Logic.SpeakerSystem.FetchAmp(AmpToUpdate.MACAddress(0))
            AmpToUpdate.StartPullThread()
        End If

        Dim sysDescr() As String = AmpToUpdate.FetchSysDescr()
        If sysDescr(0).Equals("RH") Then AmpToUpdate.SendMuteAllOff()
        SystemView_ScanNetwork()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub UpdateMicro(ByRef AmpToUpdate As IAmp)

        'check to see if we have a mac first
        If AmpToUpdate.MACAddress(0) = "" Then
            MsgBox("You cannot update the firmware on an unassigned device.")
            Exit Sub
        End If


        Me.Cursor = Cursors.WaitCursor
        'make sure we have a micro C version
        For j = 1 To 3
            If AmpToUpdate.MicroCversion.Length = 0 Then
                If TypeOf AmpToUpdate Is IIconyx Then
                    DirectCast(AmpToUpdate, IIconyx).FetchMicroVersionAssemblyRev()
                Else
                    AmpToUpdate.SendStateReq()
                    AmpToUpdate.StartSerial(100)
                End If
            End If
            Wait(300)
        Next
        Dim UpdateForm As UpdateMicroFirmware = New UpdateMicroFirmware(AmpToUpdate)
        UpdateForm.ShowDialog(Me)
        Me.Cursor = Cursors.Default
    End Sub

    Public Sub SetDesignerMode()
        TopToolStrip.Visible = True
        ' The split sits below the menu and the toolbar. With menu 24, toolbar 25, status 22 and
        ' client 600, top is 49 and height is 529.
        MainScreenSplit.Top = MainMenuStrip.Height + TopToolStrip.Height
        MainScreenSplit.Height = Me.ClientRectangle.Height - MainMenuStrip.Height - StatusStrip.Height - TopToolStrip.Height
        MainScreenSplit.Panel1Collapsed = False
        NewProjectItem.Visible = True
        OpenProjectItem.Visible = True
        SaveAsPresetItem.Visible = True
        FileMenuToolStripSeparator.Visible = True
        OptionsMenuToolStripSeparator.Visible = True
        PreferencesToolStripMenuItem.Visible = True
        BackgroundImageItem.Visible = True

        ' Every tile follows the form's mode. The level is stored last, after the UI has changed.
        For Each MyControl As Control In SystemGrouping.Controls
            If TypeOf MyControl Is SystemGroupItem Then
                DirectCast(MyControl, SystemGroupItem).SetDesignerMode()
            End If
        Next
        _AccessLevel = SpeakerNetForm.AccessLevel.DesignerLevel
    End Sub

    Public Sub SetOperatorMode()
        ' Operator view: no toolbar or tree, and no new, open, save-as, preferences or background
        ' items; the split sits right below the menu.
        TopToolStrip.Visible = False
        MainScreenSplit.Top = MainMenuStrip.Height
        MainScreenSplit.Height = Me.ClientRectangle.Height - MainMenuStrip.Height - StatusStrip.Height
        MainScreenSplit.Panel1Collapsed = True
        NewProjectItem.Visible = False
        OpenProjectItem.Visible = False
        SaveAsPresetItem.Visible = False
        FileMenuToolStripSeparator.Visible = False
        OptionsMenuToolStripSeparator.Visible = False
        PreferencesToolStripMenuItem.Visible = False
        BackgroundImageItem.Visible = False

        For Each MyControl As Control In SystemGrouping.Controls
            If TypeOf MyControl Is SystemGroupItem Then
                DirectCast(MyControl, SystemGroupItem).SetOperatorMode()
            End If
        Next
        _AccessLevel = SpeakerNetForm.AccessLevel.OperatorLevel
    End Sub

    Public Sub SetSupervisorMode()

        ' Same window layout as Operator; only the tiles' mode and the stored level differ.
        TopToolStrip.Visible = False
        MainScreenSplit.Top = MainMenuStrip.Height
        MainScreenSplit.Height = Me.ClientRectangle.Height - MainMenuStrip.Height - StatusStrip.Height
        MainScreenSplit.Panel1Collapsed = True
        NewProjectItem.Visible = False
        OpenProjectItem.Visible = False
        SaveAsPresetItem.Visible = False
        FileMenuToolStripSeparator.Visible = False
        OptionsMenuToolStripSeparator.Visible = False
        PreferencesToolStripMenuItem.Visible = False
        BackgroundImageItem.Visible = False

        For Each MyControl As Control In SystemGrouping.Controls
            If TypeOf MyControl Is SystemGroupItem Then
                DirectCast(MyControl, SystemGroupItem).SetSupervisorMode()
            End If
        Next
        _AccessLevel = SpeakerNetForm.AccessLevel.SupervisorLevel
    End Sub
    Private Sub SaveButtonUpdates(ByRef Item As SystemGroupItem)
        ' Recomputed from the model root whenever any tile's save state changes.
        UpdateSaveButtons(Logic.SpeakerSystem)
    End Sub


End Class

Partial Public Class SpeakerNetForm
    Inherits Form

#Region "Variables"

    ''' <summary>
    ''' DirtyHandler compares against the raw values 1, 2 and 3.
    ''' </summary>
    Enum AccessLevel
        DesignerLevel = 1
        OperatorLevel = 2
        SupervisorLevel = 3
    End Enum

    'PIPES STUFF

    Private Delegate Sub AttachSysTuneDelegate(ByVal HandleStr As String)
    ''' <summary>
    ''' Signature of ViewModeChanged, which carries the chosen mode button's Text.
    ''' </summary>
    Public Delegate Sub ViewModeChangedEventHandler(ByVal ModeName As String)

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' The groups that hold the item, up to "All Loudspeakers", take their state from their members
    ''' as those last reported it; the item keeps showing what it sent or reported.
    ''' </summary>
    Private Sub PowerStatusUpdates(ByRef Item As SystemGroupItem)
        ' Walks up the parents. Each ancestor recomputes power state from its members and
        ' refreshes its tile if one exists.
        Dim Owner As IGroup = Item.MyObject.Parent
        While Owner IsNot Nothing
            Owner.CheckPowerStatus()
            Dim G As Group = TryCast(SystemGrouping.Controls(Owner.Name), Group)
            If G IsNot Nothing Then G.UpdatePowerLEDs()
            Owner = Owner.Parent
        End While
    End Sub

    Private Sub MuteStatusUpdates(ByRef Item As SystemGroupItem)
        ' Same upward walk as PowerStatusUpdates, for mute.
        Dim Owner As IGroup = Item.MyObject.Parent
        While Owner IsNot Nothing
            Owner.CheckAllMuteStatus()
            Dim G As Group = TryCast(SystemGrouping.Controls(Owner.Name), Group)
            If G IsNot Nothing Then G.UpdateMuteLEDs()
            Owner = Owner.Parent
        End While
    End Sub

    Private Sub DirtyHandler()
        ' Loops until ShutDown aborts it. Every DirtyTimeout seconds it asks the model root to
        ' check dirty state, except in Engineering mode or where autosave does not apply.
        While True
            If Not Engineering And
            (_AccessLevel = 1 Or
             (_AccessLevel = 2 And OperatorDetails.AutoSave) Or
             (_AccessLevel = 3 And SupervisorDetails.AutoSave)) Then

                CType(Logic.SpeakerSystem, IAdjustable).CheckDirty(DirtyTimeout)

            End If
            Wait(DirtyTimeout * 1000)
        End While
    End Sub

    Private Sub Wait(ByVal theTimeout As Integer)
        ' Zero or negative timeouts return at once.
        If theTimeout > 0 Then
            _waitHandle.WaitOne(theTimeout, False)
        End If
    End Sub

    Private Sub ControlInSysTune_ItemClicked(ByRef Item As SystemGroupItem, ByVal ControlThisItem As Boolean)
        ' Unchecks whichever amp or group the equalizer controls, then either gives it the new
        ' item and checks that item, or clears the control.
        If Not Object.Equals(SysTuneEQForm._AmpControl, Nothing) Then
            SystemView.ToggleSysTuneControlCheck(SysTuneEQForm._AmpControl.myAmp, False)
        End If
        If Not Object.Equals(SysTuneEQForm._GroupControl, Nothing) Then
            SystemView.ToggleSysTuneControlCheck(SysTuneEQForm._GroupControl.myGroup, False)
        End If

        If ControlThisItem Then
            SysTuneEQForm.SetNewControl(Item)
            SystemView.ToggleSysTuneControlCheck(Item.MyObject, True)
        Else
            SysTuneEQForm.SetNewControl(Nothing)
        End If
    End Sub

    Private Sub NextHandler(ByVal sender As Object, ByVal e As ApplicationServices.StartupNextInstanceEventArgs)
        ' Every "-attach=" argument of a later launch attaches; other arguments are ignored here.
        Dim commandLineArgs As ReadOnlyCollection(Of String) = e.CommandLine
        If commandLineArgs.Count > 0 Then
            Dim varStart = "-attach="
            For Each arg As String In commandLineArgs
                If arg.StartsWith(varStart) Then
                    Dim HandleStr As String = arg.Remove(0, varStart.Length)
                    AttachSysTune(HandleStr)
                End If
            Next
        End If
    End Sub

    Private Sub CheckPipe()
        Thread.CurrentThread.Name = "Pipe Check Thread"
        Dim cmdStart = "-attach="

        While PipesRunning
            Try
                ' Blocks until a client connects. A failed wait closes the pipe and makes a new
                ' one, and the outer loop tries again.
                MainPipe.WaitForConnection()

            Catch ex As Exception
                MainPipe.Close()
                MainPipe = New NamedPipeServerStream("DALROTO", PipeDirection.InOut)

            End Try

            ' Reads lines while the client stays connected. Each "-attach=<handle>" line attaches
            ' and is answered with SysTuneOutString on the same pipe.
            While PipesRunning And MainPipe.IsConnected
                Dim reader As New System.IO.StreamReader(MainPipe)

                If reader.EndOfStream Then
                    Dim Placeholder = ""
                End If
                Dim line As String = Nothing
                Try
                    line = reader.ReadLine
                Catch

                End Try


                If Not Object.Equals(line, Nothing) Then
                    If line.StartsWith(cmdStart) Then
                        Dim HandleStr As String = line.Remove(0, cmdStart.Length)
                        AttachSysTune(HandleStr)

                        Dim writer As New System.IO.StreamWriter(MainPipe)
                        writer.AutoFlush = True
                        writer.WriteLine(SysTuneOutString)
                    End If
                Else
                    'Wait PipePollPeriod until the next pipe check
                    _pipesWaitHandle.WaitOne(PipePollPeriod, False)
                End If
            End While
        End While
    End Sub

    Private Sub GroupSelectedItems()
        'GROUPING STATES:
        'Highlighted items in tree view
        'Highlighted items in SS Grouping

        'Make sure nothing higher can be in the group that is being created.
        'If too high a group is selected, exit and return to original state
        For Each S As SystemGroupItem In SystemGrouping.SelectedItem
            Select Case True
                Case TypeOf S Is Amp
                Case TypeOf S Is Group
                    If S Is SystemGrouping.Controls("All Loudspeakers") Then
                        MsgBox("You cannot group the 'All Loudspeakers' group. Please deselect and try again.", MsgBoxStyle.MsgBoxSetForeground)
                        Exit Sub
                    End If
                    If Logic.SpeakerSystem.GetLeafDepth(DirectCast(S, Group).myGroup) > 3 Then        '3 is the max allowable depth.
                        MsgBox("The group '" & S.Name & "' cannot be grouped because it is already 4 levels deep. Please regroup or deselect and try again.", MsgBoxStyle.MsgBoxSetForeground)
                        Exit Sub
                    End If
                Case TypeOf S Is Source
                    'The presence of any sources exits this sub
                    MsgBox("You cannot group sources. Please deselect and try again.", MsgBoxStyle.MsgBoxSetForeground)
                    Exit Sub
            End Select
        Next

        ' A new plain group is made under the root, and each selected item is moved into it.
        Dim NewGroupNodeName As String = AddNewGroup(False)
        Dim NewGroupCtl As Group = DirectCast(SystemGrouping.Controls(NewGroupNodeName), Group)
        Dim NewGroupTNode As CSpeakerTreeNode = DirectCast(SystemView.Nodes.Find(NewGroupNodeName, True)(0), CSpeakerTreeNode)
        Dim TNode As CSpeakerTreeNode

        SystemView.SuspendLayout()
        For Each S As SystemGroupItem In SystemGrouping.SelectedItem
            'item is group or source.

            '2. Remove from G's group? 
            Logic.SpeakerSystem.DelFromGroup(S.MyObject)
            ' The object leaves the model root and joins the new group before its tile and node
            ' move.
            NewGroupCtl.myGroup.AddToGroup(S.MyObject)

            '3. Move the object in RHSysTree. i.e. Delete old tree node and instantiate new tree node


            TNode = DirectCast(SystemView.Nodes.Find(S.Name, True)(0), CSpeakerTreeNode)
            TNode.Remove()
            NewGroupTNode.Nodes.Add(TNode)
            ' Path is root, group, item; in-use flags are enforced on each move.
            MoveObjToGroup(S.MyObject.Name,
                           NewGroupNodeName,
                           {"Speaker System", NewGroupNodeName, S.MyObject.Name},
                           True)
        Next
        SystemView.ResumeLayout()

        ' The new group opens so its members are visible.
        NewGroupCtl.ExpandAll()

    End Sub

    ''' <summary>
    ''' Performs a network discovery scan
    ''' </summary>
    Private Sub AutoNetworkScanLoop()
        ' One pass per second, skipped while another scan runs; ShutDown aborts it.
        While True
            If Not scanningNetwork Then
                AutoNetworkScan()
            End If

            ' Stick around for a while before the next scanning attempt
            Wait(1000)
        End While
    End Sub

    Private Sub SystemView_MovedObjToNewGroup(ByVal ObjName As String, ByVal GroupName As String, ByVal TreePath As String()) Handles SystemView.MovedObjToNewGroup
        ' Moves made in the tree and moves made on the canvas both end in MoveObjToGroup with
        ' enforcement on.
        MoveObjToGroup(ObjName, GroupName, TreePath, True)
    End Sub

    Private Sub SystemGrouping_MovedObjToNewGroup(ByVal ObjName As String, ByVal GroupName As String, ByVal TreePath As String()) Handles SystemGrouping.MovedObjToNewGroup
        MoveObjToGroup(ObjName, GroupName, TreePath, True)
    End Sub

    Private Sub ScanAndBuildStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ScanAndBuildStripButton.Click
        ' Same action as the tree view's build-arrays request.
        ScanAndBuildICArrays()
    End Sub

#End Region

End Class


#Region "User Interaction"

#Region "System Tray Interaction"

Partial Public Class SpeakerNetForm

    ' Expose a notify icon that can be used in the icon tray when minimized
    ' When the minimize event fires, hide the form and show the notify item

    Private Sub SysTrayIcon_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles SysTrayIcon.MouseDoubleClick
        ' Show the form again when the notify item is double clicked
        Visible = True
        ' Restores a minimised window and its taskbar button.
        BringToFront()

        If WindowState = FormWindowState.Minimized Then
            WindowState = FormWindowState.Normal
            ShowInTaskbar = True
        End If
    End Sub

    Private Sub SpeakerNetForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' On minimise the taskbar button is hidden when MinimizeToSysTray is on; the tray icon
        ' itself follows SysTrayEnabled.
        If WindowState.Equals(FormWindowState.Minimized) Then
            ' Hide from task bar
            ShowInTaskbar = Not MainPreferences.MinimizeToSysTray
        End If
    End Sub

End Class

#End Region

#Region "Error Reporting Menu Items"


Partial Public Class SpeakerNetForm

    ''' <summary>
    ''' Handler for the throw exception menu item
    ''' </summary>
    ''' <param name="sender">Not used</param>
    ''' <param name="e">Not used</param>
    Private Sub ThrowExceptionMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ThrowExceptionMenuItem.Click
        ' With a debugger attached the application's unhandled-exception handler is called
        ' directly with a test exception; otherwise the exception is really thrown from this
        ' click.
        If Debugger.IsAttached Then
            Dim appEventArgs As New ApplicationServices.UnhandledExceptionEventArgs(True, New Exception("Here is a test exception being thrown."))
            My.Application.MyApplication_UnhandledException(Nothing, appEventArgs)
        Else
            Throw New Exception("Here is a test exception being thrown.")
        End If
    End Sub

End Class


#End Region


#Region "Browser Opening-Required Menu Items"


Partial Public Class SpeakerNetForm

    Private Sub DALROTOOnlineHelpMenuItem_Click(sender As Object, e As EventArgs) Handles DALROTOOnlineHelpMenuItem.Click
        ' Opens the online help in the default browser.
        Process.Start("http://wiki.example")
    End Sub

End Class


#End Region


#Region "Network Discovery Item"


Partial Public Class SpeakerNetForm

    ''' <summary>
    ''' Handles a request to view the network discovery dialog
    ''' </summary>
    ''' <param name="sender">Not used</param>
    ''' <param name="e">Not used</param>
    Private Sub NetworkDiscoveryItem_Click(sender As Object, e As EventArgs) Handles NetworkDiscoveryItem.Click
        ' A visible window is restored and focused. Otherwise a new one opens, showing the comm
        ' controller's current adapter name and IP.
        If networkDiscovery IsNot Nothing AndAlso networkDiscovery.Visible Then
            If networkDiscovery.WindowState = FormWindowState.Minimized Then
                networkDiscovery.WindowState = FormWindowState.Normal
            End If
            networkDiscovery.Select()
        Else
            networkDiscovery = New NetworkDiscovery(Logic)
            networkDiscovery.nicName.Text = Logic.CommController.GetDiscoAdapterNames()(Logic.CommController.AdapterID)
            networkDiscovery.ipAddress.Text = Logic.CommController.GetAdapterIP(Logic.CommController.AdapterID)
            networkDiscovery.Show()
        End If
    End Sub

End Class


#End Region


#Region "Non-Engineering Dialog-Required Menu Items"


Partial Public Class SpeakerNetForm

    Private Sub PassBridgeTesterMenuItem_Click(sender As Object, e As EventArgs) Handles PassBridgeTesterMenuItem.Click
        MsgBox("Not finished yet!")
    End Sub

    Private Sub UpdateFirmwareMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateFirmwareMenuItem.Click
        ' Fetch runs as the progress dialog's DoWork. It starts before ShowDialog so it runs while
        ' the modal dialog is up, and the handler is removed once the dialog closes.
        Dim firmFetch = New FirmwareFetcher()
        Dim duProgress = New DownUpProgress()
        duProgress.Text = "Syncing your firmware repository..."
        AddHandler duProgress.worker.DoWork, AddressOf firmFetch.Fetch
        duProgress.worker.RunWorkerAsync()
        duProgress.ShowDialog(Me)
        RemoveHandler duProgress.worker.DoWork, AddressOf firmFetch.Fetch
    End Sub

    Private Sub RS485MenuItem_Click(sender As Object, e As EventArgs) Handles RS485MenuItem.Click
        ' The RS485 dialog gets the whole business logic.
        Dim rs485Dialog As New ManageRS485(Logic)
        rs485Dialog.ShowDialog(Me)
    End Sub

    Private Sub DALROTOManualItem_Click(sender As Object, e As EventArgs) Handles DALROTOManualItem.Click
        ' Manual PDFs sit beside the executable and open in the shell's associated viewer; a
        ' missing file gives a message with its path.
        Dim manualFilePath As String = Application.StartupPath & "\UM_All.pdf"
        If File.Exists(manualFilePath) Then
            Process.Start(manualFilePath)
        Else
            MsgBox("Unable to open manual." & vbCrLf & _
                   "File does not exist: " & manualFilePath)
        End If
    End Sub

    Private Sub ICRManualItem_Click(sender As Object, e As EventArgs) Handles ICRManualItem.Click
        Dim manualFilePath As String = Application.StartupPath & "\UM_Iconyx-II.pdf"
        If File.Exists(manualFilePath) Then
            Process.Start(manualFilePath)
        Else
            MsgBox("Unable to open manual." & vbCrLf & _
                   "File does not exist: " & manualFilePath)
        End If
    End Sub

    Private Sub ICLiveRManualItem_Click(sender As Object, e As EventArgs) Handles ICLiveRManualItem.Click
        Dim manualFilePath As String = Application.StartupPath & "\UM-ICLive.pdf"
        If File.Exists(manualFilePath) Then
            Process.Start(manualFilePath)
        Else
            MsgBox("Unable to open manual." & vbCrLf & _
                   "File does not exist: " & manualFilePath)
        End If
    End Sub

    Private Sub ICLFRManualItem_Click(sender As Object, e As EventArgs) Handles ICLFRManualItem.Click
        Dim manualFilePath As String = Application.StartupPath & "\UM-ICLive-Fixed.pdf"
        If File.Exists(manualFilePath) Then
            Process.Start(manualFilePath)
        Else
            MsgBox("Unable to open manual." & vbCrLf & _
                   "File does not exist: " & manualFilePath)
        End If
    End Sub

    Private Sub ICSquaredRManualItem_Click(sender As Object, e As EventArgs) Handles ICSquaredRManualItem.Click
        ' The file name contains "²", so it must match that character exactly.
        Dim manualFilePath As String = Application.StartupPath & "\UM-IC².pdf"
        If File.Exists(manualFilePath) Then
            Process.Start(manualFilePath)
        Else
            MsgBox("Unable to open manual." & vbCrLf & _
                   "File does not exist: " & manualFilePath)
        End If
    End Sub

    Private Sub RHAONQSGMenuItem_Click(sender As Object, e As EventArgs) Handles RHAONQSGMenuItem.Click
        Dim manualFilePath As String = Application.StartupPath & "\QSG_DALROTO.pdf"
        If File.Exists(manualFilePath) Then
            Process.Start(manualFilePath)
        Else
            MsgBox("Unable to open manual." & vbCrLf & _
                   "File does not exist: " & manualFilePath)
        End If
    End Sub

    Private Sub CalriLixErrorCodesMenuItem_Click(sender As Object, e As EventArgs) Handles CalriLixErrorCodesMenuItem.Click
        ' Same pattern as the manuals, for the error-code sheet.
        Dim calriLixMatrix As String = Application.StartupPath & "\CalriLix Error Codes.pdf"
        If File.Exists(calriLixMatrix) Then
            Process.Start(calriLixMatrix)
        Else
            MsgBox("Unable to open file." & vbCrLf & _
                   "File does not exist: " & calriLixMatrix)
        End If
    End Sub

    Private Sub SendErrorReportsMenuItem_Click(sender As Object, e As EventArgs) Handles SendErrorReportsMenuItem.Click
        ' Modal dialog for sending error reports.
        Dim bugzDialog As New SendBugReports()
        bugzDialog.ShowDialog(Me)
    End Sub

End Class


#End Region


#End Region

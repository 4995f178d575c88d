Option Explicit On
Imports System.Drawing.Drawing2D
Imports DALROTO.ExternalComms
Imports System.IO
Imports WF = System.Windows.Forms
Imports DALROTO.BigAmpObj
Imports NationalInstruments.UI.WindowsForms
Imports DALROTO.Audio.Correction
Imports Beamware
Imports Beamware.DALROTO
Imports System.Math
Imports NationalInstruments
Imports DALROTO.RCData
Imports RCData
Imports RCData.Packets
Imports Beamware2Library.Global_Variables

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class BigAmpPanel
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These labels, panels and buttons make up the side area and meter area. Style and
    ''' VisibleControls decide which are shown, and SetDesignerMode, SetOperatorMode and
    ''' SetSupervisorMode decide which are enabled. Their on/off look is a background image that the
    ''' click handlers compare with resources.
    ''' </summary>
    Friend WithEvents ModelLabel As DALROTO.AntiAliasLabel
    Friend WithEvents UnitModelLabel As DALROTO.AntiAliasLabel
    Friend WithEvents AntiAliasLabel22 As DALROTO.AntiAliasLabel
    Friend WithEvents HFFailPanel As System.Windows.Forms.Panel
    Friend WithEvents MFFailPanel As System.Windows.Forms.Panel
    Friend WithEvents LFFailPanel As System.Windows.Forms.Panel
    Friend WithEvents TempMeter As DALROTO.LevelMeter
    Friend WithEvents WattsButton As System.Windows.Forms.Button
    Friend WithEvents WinkPanel As System.Windows.Forms.Panel
    Friend WithEvents PowerLabel As DALROTO.AntiAliasLabel
    Friend WithEvents ToggleLEDLabel As DALROTO.AntiAliasLabel
    Friend WithEvents InOutPanel As System.Windows.Forms.Panel
    Friend WithEvents TemperaturePanel As System.Windows.Forms.Panel
    Friend WithEvents SineButton As System.Windows.Forms.Button
    Friend WithEvents SelectTestLabel As DALROTO.AntiAliasLabel
    Friend WithEvents TestTone As System.Windows.Forms.Button
    Friend WithEvents TestToneLabel As DALROTO.AntiAliasLabel
    Friend WithEvents Label70 As System.Windows.Forms.Label
    ''' <summary>
    ''' One tooltip component serves the whole control; SetCompositeTip uses it to give each child
    ''' of a composite control the same tip text.
    ''' </summary>
    Friend WithEvents BPToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents RestartButton As System.Windows.Forms.Button

    ''' <summary>
    ''' Group style removes both TabSuperviseIC and TabControlIC from MainTabs, while ICArray style
    ''' keeps them and removes TabAbout instead. MainTabs_Selected creates an IC-specific child
    ''' panel only when one of these pages is selected.
    ''' </summary>
    Friend WithEvents TabSuperviseIC As System.Windows.Forms.TabPage
    Friend WithEvents SidePanel As System.Windows.Forms.Panel
    Friend WithEvents TabControlIC As System.Windows.Forms.TabPage
    Friend WithEvents ICArrayLabel As DALROTO.AntiAliasLabel


    ''' <summary>
    ''' Child panels built by MainTabs_Selected. Because they are WithEvents, every Handles clause
    ''' that names one of them is rewired automatically when a new instance is assigned. Only the
    ''' field for the selected tab holds a live panel. The other fields still hold disposed
    ''' instances, or Nothing before first use, so code must check which tab is selected before
    ''' using them.
    ''' </summary>
    Friend WithEvents _ConnectPanel As ConnectPanel
    Friend WithEvents _ControlPanel As ControlPanel
    Friend WithEvents _EngineeringPanel As EngineeringPanel

#Region "Custom events privately handledìì"

#Region "Name and Location text boxes"
#End Region

#Region "Pink and Sine"
#End Region

#Region "Gain Control"

#End Region

#Region "Listen to Me"
#End Region

#Region "Mute and FB"
#End Region

#Region "Input Page"
#End Region

#Region "EQ Tab"
#End Region

#Region "Filters tab"

#End Region

#Region "LF"
    'CrossoverPanel

    'EngineeringPanel
#End Region

#Region "MF"
    'CrossoverPanel

    'Engineering
#End Region

#Region "HF"

    'Crossover

    'Engineering Requires filter 
#End Region

#Region "Thermal and Peak Limit Responses"


    'limiter LPF

    'limiter HPF


#End Region

#Region "Interactive"
#End Region

#Region "Checkboxes"
#End Region

#Region "Listeners"
#End Region

#Region "Preset Handling"
#End Region

#Region "Super Vise"
#End Region

#Region "Steering and File Management Implementation"
#End Region

#End Region


    ''' <summary>
    ''' Builds the designer controls only. _Style starts as Amp through its field initializer, which
    ''' does not run the Style setter, so the visibility and tab removal for a style happen only
    ''' when the owner assigns Style.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub SetToolTips()

    End Sub

    ''' <summary>
    ''' Gives each direct child of CompositeControl the tip NewTip through BPToolTip, so hovering
    ''' over any part shows one tip. Grandchildren are not visited, so a nested container inside the
    ''' composite needs its own call.
    ''' </summary>
    Private Sub SetCompositeTip(ByRef CompositeControl As Control, ByVal NewTip As String)
        'This is necssary when a number of Controls comprise a single UserControl,
        ' we want its tooltip to be that of the component it contains.

        Dim CurrentControl As Control

        For Each CurrentControl In CompositeControl.Controls
            BPToolTip.SetToolTip(CurrentControl, NewTip)
        Next

    End Sub


    ''' <summary>
    ''' Backing field for Style. The setter assigns it only after the controls have been rearranged.
    ''' </summary>
    Private _Style As DisplayStyle = DisplayStyle.Amp

    ''' <summary>
    ''' Display strings for input numbers, with "None" at index 0 and six inputs at indices 1 to 6
    ''' in the listed order. For example, index 3 is "Analog Input 1" and index 6 is "AES/EBU Input
    ''' 2".
    ''' </summary>
    Public InputItemNameToInputNum() As String = {"None", _
                                                    "CalriLix Input 1", _
                                                    "CalriLix Input 2", _
                                                    "Analog Input 1", _
                                                    "AES/EBU Input 1", _
                                                    "Analog Input 2", _
                                                    "AES/EBU Input 2"}

    ''' <summary>
    ''' Normal-mode subset without the AES/EBU entries, still starting with "None" at index 0. Its
    ''' indices do not line up with InputItemNameToInputNum: "Analog Input 2" is index 4 here but
    ''' index 5 there.
    ''' </summary>
    Dim NormalModeNames() As String = {"None", _
                                                "CalriLix Input 1", _
                                                "CalriLix Input 2", _
                                                "Analog Input 1", _
                                                "Analog Input 2"}

    ''' <summary>
    ''' AES/EBU-only subset. "AES/EBU Input 1" is index 1 here but index 4 in
    ''' InputItemNameToInputNum.
    ''' </summary>
    Dim AESModeNames() As String = {"None", _
                                                "AES/EBU Input 1", _
                                                "AES/EBU Input 2"}

    ''' <summary>
    ''' Set when a value is committed after its control lost focus (by NumericUpDown_LoseFocus or
    ''' TextBox_LostFocus). This lets ValueChanged and TextChanged handlers that require Focused
    ''' still act on that commit. Dirty clears it again, so in the usual path it covers a single
    ''' committed change.
    ''' </summary>
    Friend FocusLost As Boolean = False

    ''' <summary>
    ''' Access mode last applied by SetDesignerMode, SetOperatorMode or SetSupervisorMode.
    ''' MainTabs_Selected reads it to put each newly created child panel into the same mode.
    ''' </summary>
    Dim CurrentMode As OperatingMode = OperatingMode.DesignerMode

    ''' <summary>
    ''' True between MouseDown and MouseUp on GainSlider. GainSlider_Scroll checks it so a drag does
    ''' not send a stream of gain changes; MouseUp reports the final position once.
    ''' </summary>
    Dim gainmousedown As Boolean = False
    ''' <summary>
    ''' Eight colours shared by all instances, one per index from 0 to 7.
    ''' </summary>
    Friend Shared EQColors() As Color = {Color.HotPink, Color.Red, Color.Orange, Color.Yellow, Color.Green, Color.Turquoise, Color.RoyalBlue, Color.DarkViolet}

    ''' <summary>
    ''' Arranges the side controls, meters and tab pages for the kind of device shown, then stores
    ''' the value. The three cases differ in which tabs they remove, which meters they keep and
    ''' which meter background image they use.
    ''' </summary>
    Public Property Style() As DisplayStyle
        Get
            Return _Style
        End Get
        Set(ByVal value As DisplayStyle)
            ' Each case removes tab pages rather than hiding them, and nothing in this setter adds
            ' a page back. A page removed for one style therefore stays gone if Style is later set
            ' to another value.
            Select Case value
                Case DisplayStyle.Amp
                    VisibleControls(True)

                    ' In Amp style the crossover and engineering tabs survive only when
                    ' GlobalFunctions.Engineering is true.
                    If Not GlobalFunctions.Engineering Then
                        MainTabs.TabPages.Remove(TabXover)
                        MainTabs.TabPages.Remove(TabEngineering)
                    End If

                    ' The background image gives the meter area the layout that matches the meters
                    ' shown in this style; Group and ICArray use their own images below.
                    InOutPanel.BackgroundImage = My.Resources.meters_n4

                ' Group style hides the per-device controls and drops the two IC pages, the About
                ' page and, when present, the crossover and engineering pages.
                Case DisplayStyle.Group
                    VisibleControls(False)
                    MainTabs.TabPages.Remove(TabControlIC)
                    MainTabs.TabPages.Remove(TabSuperviseIC)
                    MainTabs.TabPages.Remove(TabAbout)

                    ' The Nothing checks skip removal when a tab-page field holds no page.
                    If Not Equals(TabXover, Nothing) Then MainTabs.TabPages.Remove(TabXover)
                    If Not Equals(TabEngineering, Nothing) Then MainTabs.TabPages.Remove(TabEngineering)

                    InOutPanel.BackgroundImage = My.Resources.meters_n_0ch
                    FireAllChecks()

                ' ICArray style hides the per-device controls, then brings back the meter group
                ' with a single meter. The HF and MF meters, their fail, peak and thermal panels,
                ' and Labelm4 and Labelm3 are hidden, and Labelm2 is retitled "Output".
                Case DisplayStyle.ICArray
                    VisibleControls(False)
                    MetersGroupBox.Visible = True

                    HighMeter.Visible = False
                    HFFailPanel.Visible = False
                    HFPeakPanel.Visible = False
                    HFThermalPanel.Visible = False
                    Labelm4.Visible = False

                    Labelm3.Visible = False
                    MidMeter.Visible = False
                    MFFailPanel.Visible = False
                    MFPeakPanel.Visible = False
                    MFThermalPanel.Visible = False

                    Mute1Button.Visible = False

                    Labelm2.Text = "Output"

                    ' The IC array label and both model labels are shown again after
                    ' VisibleControls(False) hid the model labels.
                    ICArrayLabel.Visible = True
                    ModelLabel.Visible = True
                    UnitModelLabel.Visible = True

                    MainTabs.TabPages.Remove(TabAbout)

                    If Not Equals(TabXover, Nothing) Then MainTabs.TabPages.Remove(TabXover)
                    If Not Equals(TabEngineering, Nothing) Then MainTabs.TabPages.Remove(TabEngineering)

                    ' All three per-band mute buttons are hidden, so MuteallButton, relabelled
                    ' "Mute", is the only mute control in this style.
                    Mute1Button.Visible = False
                    Mute2Button.Visible = False
                    Mute3Button.Visible = False
                    MuteallButton.Text = "Mute"

                    ' TemperaturePanel is shown again after VisibleControls(False) hid it.
                    TemperaturePanel.Visible = True

                    InOutPanel.BackgroundImage = My.Resources.meters_n_1ch


                    FireAllChecks()

            End Select

            ' Because the field changes only after the case has run, the getter still returns the
            ' old style while the controls are being rearranged.
            _Style = value
            ' At design time the control is repainted so the designer surface shows the new
            ' layout.
            If DesignMode Then Invalidate()

        End Set
    End Property

    ''' <summary>
    ''' Shows or hides together the model labels, location box, picture, temperature panel,
    ''' volts/watts buttons, invert button and meter group. Style calls it first and then overrides
    ''' single controls, as the ICArray case does.
    ''' </summary>
    Private Sub VisibleControls(ByVal isVisible As Boolean)
        ModelLabel.Visible = isVisible
        UnitModelLabel.Visible = isVisible
        LocationBoxLabel.Visible = isVisible
        LocationText.Visible = isVisible
        AmpPic.Visible = isVisible
        TemperaturePanel.Visible = isVisible
        VoltsButton.Visible = isVisible
        WattsButton.Visible = isVisible
        InputGainInvertButton.Visible = isVisible
        MetersGroupBox.Visible = isVisible

    End Sub

    ''' <summary>
    ''' Raised only for confirmed edits. TextBox_KeyPress turns the text black on Enter and red
    ''' while typing, and the change must arrive while the box has focus or just after it lost
    ''' focus. Text set by code while the box is unfocused and FocusLost is False is ignored, so
    ''' loading a name does not mark anything changed.
    ''' </summary>
    Public Event NameTextTextChanged As NameTextTextChangedEventHandler
    Private Sub NameText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameText.TextChanged
        ' GlobalFunctions.SetDirty is invoked directly instead of calling Dirty. FocusLost is
        ' therefore not cleared here, no log line is written and saveToDSPButton is not enabled by
        ' this path.
        If NameText.ForeColor = System.Drawing.Color.Black And (NameText.Focused Or FocusLost) Then
            GlobalFunctions.SetDirty.Invoke()
            RaiseEvent NameTextTextChanged(sender, e)
        End If
    End Sub

    Public Event LocationTextTextChanged As LocationTextTextChangedEventHandler
    ''' <summary>
    ''' Same acceptance rule as NameText_TextChanged: black text plus focus or FocusLost, with
    ''' SetDirty invoked directly and no log line.
    ''' </summary>
    Private Sub LocationText_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LocationText.TextChanged
        If LocationText.ForeColor = System.Drawing.Color.Black And (LocationText.Focused Or FocusLost) Then
            GlobalFunctions.SetDirty.Invoke()
            RaiseEvent LocationTextTextChanged(sender, e)
        End If
    End Sub

    Public Event PasswordChanged As PasswordChangedEventHandler

    ''' <summary>
    ''' Test tone level changes are forwarded without Dirty, so they are neither logged nor counted
    ''' as changes that enable saving.
    ''' </summary>
    Public Event TestToneLevelUpDownValueChanged As TestToneLevelUpDownValueChangedEventHandler
    Private Sub TestToneLevelUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestToneLevelUpDown.ValueChanged
        RaiseEvent TestToneLevelUpDownValueChanged(sender, e)
    End Sub

    ''' <summary>
    ''' The tone state lives in TestTone's background image. The off image means the click turns the
    ''' tone on, so the image is swapped first and the event carries the new state, True for on and
    ''' False for off.
    ''' </summary>
    Public Event TestToneClick As TestToneClickEventHandler
    Private Sub TestTone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestTone.Click
        If GlobalFunctions.BitMapEquals(TestTone.BackgroundImage, My.Resources.wink_audio_off) Then
            TestTone.BackgroundImage = My.Resources.wink_audio_on
            RaiseEvent TestToneClick(True)
        Else
            TestTone.BackgroundImage = My.Resources.wink_audio_off
            RaiseEvent TestToneClick(False)
        End If

    End Sub

    Public Event PinkButtonClick As PinkButtonClickEventHandler
    ''' <summary>
    ''' Pink and sine act as a radio pair, and clicking pink while it is already lit does nothing.
    ''' Otherwise pink is lit, the sine button is dimmed, and the frequency box is disabled. That
    ''' disabled box is also how ProperName tells a pink level change from a sine one.
    ''' </summary>
    Private Sub PinkButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PinkButton.Click
        If GlobalFunctions.BitMapEquals(PinkButton.BackgroundImage, My.Resources.wink_pink_off) Then
            SineButton.BackgroundImage = My.Resources.volts_watts_off1
            SineButton.ForeColor = Color.White
            PinkButton.BackgroundImage = My.Resources.wink_pink_on
            TestToneFreqUpDown.Enabled = False
            RaiseEvent PinkButtonClick()
        End If
    End Sub

    Public Event SineButtonClick As SineButtonClickEventHandler
    Private Sub SineButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SineButton.Click
        ' Acts only when sine is currently dimmed. It lights sine, dims pink and enables the
        ' frequency box before raising SineButtonClick, so a second click on a lit sine button
        ' raises nothing.
        If GlobalFunctions.BitMapEquals(SineButton.BackgroundImage, My.Resources.volts_watts_off1) Then
            PinkButton.BackgroundImage = My.Resources.wink_pink_off
            SineButton.BackgroundImage = My.Resources.volts_watts_on
            SineButton.ForeColor = Color.Lime
            TestToneFreqUpDown.Enabled = True
            RaiseEvent SineButtonClick()
        End If

    End Sub

    Public Event TestToneFreqUpDownValueChanged As TestToneFreqUpDownValueChangedEventHandler
    ''' <summary>
    ''' Raises first, then sets the arrow step to one tenth of the current decade. For 250,
    ''' Floor(Log10(250)) = 2 gives an increment of 10^(2-1) = 10. For 1000 the increment is 10^2 =
    ''' 100, and for 5 it is 10^-1 = 0.1. The new step applies from the next arrow click.
    ''' </summary>
    Private Sub TestToneFreqUpDown_ValueChanged(sender As Object, e As System.EventArgs) Handles TestToneFreqUpDown.ValueChanged
        RaiseEvent TestToneFreqUpDownValueChanged(sender, e)
        Me.TestToneFreqUpDown.Increment = 10 ^ (Math.Floor(Math.Log10(TestToneFreqUpDown.Value)) - 1)
    End Sub

    Public Event SinelevelUpDownValueChanged As SinelevelUpDownValueChangedEventHandler
    ''' <summary>
    ''' Dirty runs before the event is raised, and it records the change only if sender has focus or
    ''' is a Panel.
    ''' </summary>
    Private Sub SinelevelUpDown_ValueChanged(sender As Object, e As System.EventArgs)
        Me.Dirty(sender)
        RaiseEvent SinelevelUpDownValueChanged(sender, e)
    End Sub

    Public Event PowerButtonClick As PowerButtonClickEventHandler
    ''' <summary>
    ''' Power is toggled through the button image. The off image means the click turns power on, so
    ''' the image is swapped and the event carries the new state. Mute clicks are ignored while this
    ''' button shows its off image.
    ''' </summary>
    Private Sub PowerButton_Click(sender As Object, e As System.EventArgs) Handles PowerButton.Click
        If GlobalFunctions.BitMapEquals(PowerButton.BackgroundImage, My.Resources.power_off) Then
            PowerButton.BackgroundImage = My.Resources.power_on
            RaiseEvent PowerButtonClick(True)
        Else
            PowerButton.BackgroundImage = My.Resources.power_off
            RaiseEvent PowerButtonClick(False)
        End If
    End Sub

    Public Event ToggleLEDButtonClick As ToggleLEDButtonClickEventHandler
    ''' <summary>
    ''' LED toggle with the same image-swap pattern as the power button: the event reports True when
    ''' the button was showing wink_off.
    ''' </summary>
    Private Sub ToggleLEDButton_Click(sender As Object, e As System.EventArgs) Handles ToggleLEDButton.Click

        If GlobalFunctions.BitMapEquals(ToggleLEDButton.BackgroundImage, My.Resources.wink_off) Then
            ToggleLEDButton.BackgroundImage = My.Resources.wink_on
            RaiseEvent ToggleLEDButtonClick(True)
        Else
            ToggleLEDButton.BackgroundImage = My.Resources.wink_off
            RaiseEvent ToggleLEDButtonClick(False)
        End If
    End Sub

    Public Event AboutMeEnter As AboutMeEnterEventHandler
    ''' <summary>
    ''' Handles Enter and Leave of the TabAbout page, not of the whole control. Focus moving into
    ''' that page raises AboutMeEnter and focus leaving it raises AboutMeLeave.
    ''' </summary>
    Private Sub BigAmpPanel_Enter(sender As Object, e As System.EventArgs) Handles TabAbout.Enter
        RaiseEvent AboutMeEnter()
    End Sub

    Public Event AboutMeLeave As AboutMeLeaveEventHandler
    Private Sub BigAmpPanel_Leave(sender As Object, e As System.EventArgs) Handles TabAbout.Leave
        RaiseEvent AboutMeLeave()
    End Sub

    Public Event MeterTypeSwitched As MeterTypeSwitchedEventHandler
    ''' <summary>
    ''' Volts and watts form a radio pair through their images. Clicking the lit button does
    ''' nothing; clicking the dimmed one lights it with lime text, dims its partner with white text,
    ''' and raises MeterTypeSwitched with True for volts.
    ''' </summary>
    Private Sub VoltsButton_Click(sender As Object, e As System.EventArgs) Handles VoltsButton.Click
        If GlobalFunctions.BitMapEquals(VoltsButton.BackgroundImage, My.Resources.volts_watts_off1) Then
            WattsButton.BackgroundImage = My.Resources.volts_watts_off1
            Me.WattsButton.ForeColor = Color.White
            VoltsButton.BackgroundImage = My.Resources.volts_watts_on
            Me.VoltsButton.ForeColor = Color.Lime
            RaiseEvent MeterTypeSwitched(True)
        End If
    End Sub

    Private Sub WattsButton_Click(sender As Object, e As System.EventArgs) Handles WattsButton.Click
        ' Watts side of the pair: MeterTypeSwitched is raised with False only when watts was
        ' dimmed before the click.
        If GlobalFunctions.BitMapEquals(WattsButton.BackgroundImage, My.Resources.volts_watts_off1) Then
            VoltsButton.BackgroundImage = My.Resources.volts_watts_off1
            Me.VoltsButton.ForeColor = Color.White
            WattsButton.BackgroundImage = My.Resources.volts_watts_on
            Me.WattsButton.ForeColor = Color.Lime
            RaiseEvent MeterTypeSwitched(False)
        End If
    End Sub

    Public Event Mute1ButtonClick As Mute1ButtonClickEventHandler
    ''' <summary>
    ''' Ignored while the power button shows its off image. The handler reports only the state being
    ''' asked for: True when the button shows mute_off1, meaning a mute is requested. It does not
    ''' change the button image, so the shown state changes only when the image is set from outside
    ''' this handler.
    ''' </summary>
    Private Sub Mute1Button_Click(sender As Object, e As System.EventArgs) Handles Mute1Button.Click
        If (Not GlobalFunctions.BitMapEquals(PowerButton.BackgroundImage, My.Resources.power_off)) Then
            If GlobalFunctions.BitMapEquals(Mute1Button.BackgroundImage, My.Resources.mute_off1) Then
                RaiseEvent Mute1ButtonClick(True)
            Else
                RaiseEvent Mute1ButtonClick(False)
            End If
        End If
    End Sub

    Public Event Mute2ButtonClick As Mute2ButtonClickEventHandler
    ''' <summary>
    ''' Same rule as Mute1Button_Click for the second band: nothing while power shows off, otherwise
    ''' True when the button shows mute_off1.
    ''' </summary>
    Private Sub Mute2Button_Click(sender As Object, e As System.EventArgs) Handles Mute2Button.Click
        If (Not GlobalFunctions.BitMapEquals(PowerButton.BackgroundImage, My.Resources.power_off)) Then
            If GlobalFunctions.BitMapEquals(Mute2Button.BackgroundImage, My.Resources.mute_off1) Then
                RaiseEvent Mute2ButtonClick(True)
            Else
                RaiseEvent Mute2ButtonClick(False)
            End If
        End If
    End Sub

    Public Event Mute3ButtonClick As Mute3ButtonClickEventHandler
    ''' <summary>
    ''' Same rule for the third band.
    ''' </summary>
    Private Sub Mute3Button_Click(sender As Object, e As System.EventArgs) Handles Mute3Button.Click
        If (Not GlobalFunctions.BitMapEquals(PowerButton.BackgroundImage, My.Resources.power_off)) Then
            If GlobalFunctions.BitMapEquals(Mute3Button.BackgroundImage, My.Resources.mute_off1) Then
                RaiseEvent Mute3ButtonClick(True)
            Else
                RaiseEvent Mute3ButtonClick(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lights MuteallButton, with its image and red text, when all three band buttons show
    ''' mute_on1. It never dims MuteallButton, so one band showing unmuted leaves the all-mute look
    ''' unchanged.
    ''' </summary>
    Private Sub CheckMutesOn()
        Dim NewCheckMute1On As Boolean = GlobalFunctions.BitMapEquals(Me.Mute1Button.BackgroundImage, My.Resources.mute_on1)
        Dim NewCheckMute2On As Boolean = GlobalFunctions.BitMapEquals(Me.Mute2Button.BackgroundImage, My.Resources.mute_on1)
        Dim NewCheckMute3On As Boolean = GlobalFunctions.BitMapEquals(Me.Mute3Button.BackgroundImage, My.Resources.mute_on1)
        If (NewCheckMute1On And NewCheckMute2On And NewCheckMute3On) Then
            Me.MuteallButton.BackgroundImage = My.Resources.mute_all_on
            Me.MuteallButton.ForeColor = Color.Red
        End If
    End Sub


    Public Event MuteallButtonClick As MuteallButtonClickEventHandler

    ''' <summary>
    ''' Power-gated like the band mutes. The event asks for all-mute on (True) when MuteallButton
    ''' shows mute_all_off, and the button image is left unchanged here.
    ''' </summary>
    Private Sub MuteallButton_Click(sender As Object, e As System.EventArgs) Handles MuteallButton.Click
        If (Not GlobalFunctions.BitMapEquals(Me.PowerButton.BackgroundImage, My.Resources.power_off)) Then
            If GlobalFunctions.BitMapEquals(MuteallButton.BackgroundImage, My.Resources.mute_all_off) Then
                RaiseEvent MuteallButtonClick(True)
            Else
                RaiseEvent MuteallButtonClick(False)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Starts a drag; Scroll events are suppressed until MouseUp.
    ''' </summary>
    Private Sub GainSlider_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GainSlider.MouseDown
        gainmousedown = True
    End Sub

    ''' <summary>
    ''' Releasing the mouse sends the final slider value. GainUpDown is updated first, which runs
    ''' GainUpDown_ValueChanged and its range jump, and then Dirty and GainSliderValueChanged
    ''' follow. For example, releasing at -51 sets GainUpDown to -51, which its handler turns into
    ''' -100.
    ''' </summary>
    Private Sub GainSlider_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GainSlider.MouseUp
        gainmousedown = False
        If GainSlider.Focused Or FocusLost Then

            GainUpDown.Value = GainSlider.Value
            Dirty(sender)
            RaiseEvent GainSliderValueChanged(sender, e)
        End If
    End Sub

    Private Sub GainSlider_Scroll(sender As Object, e As System.EventArgs) Handles GainSlider.Scroll
        ' Handles keyboard and wheel scrolling. During a mouse drag gainmousedown blocks this
        ' path, so only GainSlider_MouseUp reports, and the focus test keeps slider moves made by
        ' code from being reported.
        If (GainSlider.Focused Or FocusLost) And Not gainmousedown Then
            GainUpDown.Value = GainSlider.Value
            Dirty(sender)
            RaiseEvent GainSliderValueChanged(sender, e)
        End If
    End Sub
    Public Event GainSliderValueChanged As GainSliderValueChangedEventHandler

    Private Sub GainSlider_ValueChanged(sender As Object, e As System.EventArgs) Handles GainSlider.ValueChanged


    End Sub

    Public Event GainUpDownValueChanged As GainUpDownValueChangedEventHandler
    ''' <summary>
    ''' Keeps GainUpDown out of the band between -50 and -100. A value in (-99, -51] jumps down to
    ''' -100, and a value in (-100, -99] jumps back up to -50. So one step down from -50 lands on
    ''' -100, and one step up from -100 gives -99, which lands on -50. Each jump assigns Value again
    ''' and re-enters this handler with the new value; Exit Sub stops the outer call from going on
    ''' with the old value.
    ''' </summary>
    Private Sub GainUpDown_ValueChanged(sender As Object, e As System.EventArgs) Handles GainUpDown.ValueChanged
        If GainUpDown.Value <= -51 And GainUpDown.Value > -99 Then
            GainUpDown.Value = -100
            Exit Sub
        ElseIf GainUpDown.Value <= -99 And GainUpDown.Value > -100 Then
            GainUpDown.Value = -50
            Exit Sub
        End If
        ' Only a focused edit, or a value just committed after losing focus, is copied to the
        ' slider and reported. The floor value -100 puts the slider at -51; any other value is
        ' copied as it is.
        If GainUpDown.Focused Or FocusLost Then
            If GainUpDown.Value = -100 Then
                GainSlider.Value = -51
            Else
                GainSlider.Value = GainUpDown.Value
            End If
            Dirty(sender)
            RaiseEvent GainUpDownValueChanged(sender, e)
        End If
    End Sub

    Public Event InputGainInvert As InputGainInvertEventHandler

    ''' <summary>
    ''' Invert toggle with lime text when on. The volts_watts_off1 image means the click turns
    ''' inversion on, and the event carries the new state.
    ''' </summary>
    Private Sub InputGainInvertButton_Click(sender As Object, e As System.EventArgs) Handles InputGainInvertButton.Click
        If GlobalFunctions.BitMapEquals(InputGainInvertButton.BackgroundImage, My.Resources.volts_watts_off1) Then
            InputGainInvertButton.BackgroundImage = My.Resources.volts_watts_on
            Me.InputGainInvertButton.ForeColor = Color.Lime
            RaiseEvent InputGainInvert(True)
        Else
            InputGainInvertButton.BackgroundImage = My.Resources.volts_watts_off1
            Me.InputGainInvertButton.ForeColor = Color.White
            RaiseEvent InputGainInvert(False)
        End If
    End Sub

    Public Event RestartButtonClicked As RestartButtonClickedEventHandler
    ''' <summary>
    ''' Forwarded as a plain notification without Dirty.
    ''' </summary>
    Private Sub RestartButton_Click(sender As Object, e As System.EventArgs) Handles RestartButton.Click
        RaiseEvent RestartButtonClicked()
    End Sub

    Public Event IOPageEnter As IOPageEnterEventHandler
    ''' <summary>
    ''' Forwards the Enter of the TabIO page with its original sender and arguments; the matching
    ''' Leave is forwarded below.
    ''' </summary>
    Private Sub IO_Page_Enter(sender As Object, e As System.EventArgs) Handles TabIO.Enter
        RaiseEvent IOPageEnter(sender, e)
    End Sub

    Public Event IOPageLeave As IOPageLeaveEventHandler
    Private Sub IO_Page_Leave(sender As Object, e As System.EventArgs) Handles TabIO.Leave
        RaiseEvent IOPageLeave(sender, e)
    End Sub
    Public Event AESEBUModeChanged As AESEBUModeChangedEventHandler

    ''' <summary>
    ''' Returns True at the first checked RadioButton child. Every child of RadioPanel must be a
    ''' RadioButton, because the typed For Each casts each control and any other child type throws
    ''' InvalidCastException.
    ''' </summary>
    Private Function AnyRadiosChecked(ByVal RadioPanel As Panel) As Boolean
        For Each Button As RadioButton In RadioPanel.Controls
            If Button.Checked Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Event MainInputChanged As MainInputChangedEventHandler
    ''' <summary>
    ''' Dirties PanelMain rather than the radio button. Dirty accepts any Panel without a focus test
    ''' and then reads which main-input radio is checked to build the logged value.
    ''' </summary>
    Private Sub MainInput_Changed(ByVal NewInput As Integer) Handles _ConnectPanel.MainInputChanged
        Me.Dirty(_ConnectPanel.PanelMain)
        RaiseEvent MainInputChanged(NewInput)
    End Sub

    Public Event PriorityInputChanged As PriorityInputChangedEventHandler
    ''' <summary>
    ''' PanelPriority goes through the Panel branch of Dirty, which logs the checked priority
    ''' radio's name.
    ''' </summary>
    Private Sub PriorityInput_Changed(ByVal NewInput As Integer) Handles _ConnectPanel.PriorityInputChanged
        Me.Dirty(_ConnectPanel.PanelPriority)
        RaiseEvent PriorityInputChanged(NewInput)
    End Sub

    Public Event CNOut1Changed As CNOut1ChangedEventHandler
    ''' <summary>
    ''' PanelCNOut1 goes through the Panel branch too. Its ProperName text contains neither "main"
    ''' nor "priority", so the logged value is "a new input".
    ''' </summary>
    Private Sub CalrilixOut1_Changed(ByVal NewOutput As Integer) Handles _ConnectPanel.CNOut1Changed
        Me.Dirty(_ConnectPanel.PanelCNOut1)
        RaiseEvent CNOut1Changed(NewOutput)
    End Sub

    Public Event CNOut2Changed As CNOut2ChangedEventHandler
    ''' <summary>
    ''' Same as the first output: the Panel branch logs "a new input" for PanelCNOut2.
    ''' </summary>
    Private Sub CalrilixOut2_Changed(ByVal NewOutput As Integer) Handles _ConnectPanel.CNOut2Changed
        Me.Dirty(_ConnectPanel.PanelCNOut2)
        RaiseEvent CNOut2Changed(NewOutput)
    End Sub

    Public Event PadButtonClick As PadButtonClickEventHandler
    ''' <summary>
    ''' PadOn is passed through unchanged after the pad button is dirtied; the button is recorded
    ''' only if it has focus.
    ''' </summary>
    Private Sub PadButton_Click(ByVal PadOn As Boolean) Handles _ConnectPanel.PadButtonClick
        Me.Dirty(_ConnectPanel.PadButton)
        RaiseEvent PadButtonClick(PadOn)
    End Sub

    Public Event NewCNIOConnectionRx As NewCNIOConnectionRxEventHandler
    Public Event NewCNIOConnectionTx As NewCNIOConnectionTxEventHandler
    ''' <summary>
    ''' Both routing handlers dirty CNRoutingPanel, which Dirty accepts as a Panel. ProperName has
    ''' no entry for that name, so the log line names "Unknown" with the value "a new input".
    ''' </summary>
    Private Sub NewCNIOConnection_Rx(ByVal InNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer) Handles _ConnectPanel.NewCNIOConnectionRx
        Me.Dirty(_ConnectPanel.CNRoutingPanel)
        RaiseEvent NewCNIOConnectionRx(InNum, RxNum, ChNum)
    End Sub
    Private Sub NewCNIOConnection_Tx(ByVal InNum As Integer, ByVal TxNum As Integer, ByVal ChNum As Integer) Handles _ConnectPanel.NewCNIOConnectionTx
        Me.Dirty(_ConnectPanel.CNRoutingPanel)
        RaiseEvent NewCNIOConnectionTx(InNum, TxNum, ChNum)
    End Sub

    Public Event CNRxBundleChanged As CNRxBundleChangedEventHandler

    ''' <summary>
    ''' Only receivers 1 and 2 have bundle controls to dirty. Any other RxNum skips Dirty but still
    ''' raises CNRxBundleChanged.
    ''' </summary>
    Private Sub CNRxBundle_ValueChanged(ByVal RxNum As Integer, ByVal NewBundle As Integer) Handles _ConnectPanel.CNRxBundleChanged
        Select Case RxNum
            Case 1
                Me.Dirty(_ConnectPanel.CNRx1Bundle)
            Case 2
                Me.Dirty(_ConnectPanel.CNRx2Bundle)
        End Select
        RaiseEvent CNRxBundleChanged(RxNum, NewBundle)
    End Sub

#Region "All-Pass Events"
    '-----------------------All-Pass Events--------------------------'
#Region "All-Pass Event Declarations"
    ''' <summary>
    ''' The all-pass frequency and Q events are declared further down, next to
    ''' AllPassQ_ValueChanged.
    ''' </summary>
    Public Event AllPass_TotalChanged As AllPass_TotalChangedEventHandler
#End Region

#Region "All-Pass Event Handlers"

#Region "APFreq_ValueChanged Event Handler"

    ''' <summary>
    ''' Finds the changed frequency box by name inside its all-pass group. For APnum 2 it looks up
    ''' "APBox2" in TabAllPass and then "AllPassFreq2" inside it. Both names must exist: a missing
    ''' one yields Nothing, and Dirty then throws NullReferenceException when it reads Focused.
    ''' </summary>
    Private Sub AllPassFreq_ValueChanged(ByVal APnum As Integer, ByVal newFreq As Integer) Handles _CrossoverPanel.AllPass_FreqChanged
        Dirty(_CrossoverPanel.TabAllPass.Controls("APBox" + APnum.ToString).Controls("AllPassFreq" + APnum.ToString))
        RaiseEvent AllPass_FreqChanged(APnum, newFreq)
    End Sub

#End Region

#Region "APNUM_CheckedChanged event handler"

    ''' <summary>
    ''' Dirties the selector named "APnum" plus the count inside TotalAPFiltersBox, for example
    ''' "APnum3" when TotalAPs is 3. The count itself is re-raised unchanged.
    ''' </summary>
    Private Sub APNum_CheckedChanged(ByVal TotalAPs As Integer) Handles _CrossoverPanel.AllPass_TotalChanged
        Dirty(_CrossoverPanel.TotalAPFiltersBox.Controls("APnum" + TotalAPs.ToString))
        RaiseEvent AllPass_TotalChanged(TotalAPs)
    End Sub

#End Region
#End Region
#End Region

#Region "LF HighPass Events"
    '-----------------------LF HighPass Events-----------------------'

#Region "LF HighPass Event Declarations"

    ''' <summary>
    ''' LF high-pass events are re-raised from _CrossoverPanel after the matching control is
    ''' dirtied, and the MF and HF groups below follow the same pattern. ProperName has no entries
    ''' for crossover controls, so their log lines read "to have a Unknown of" followed by the
    ''' value.
    ''' </summary>
    Public Event LFHighPassTypeChanged As LFHighPassTypeChangedEventHandler
    Public Event LFHighPassSlopeChanged As LFHighPassSlopeChangedEventHandler
    Public Event LFHighPassFreqChanged As LFHighPassFreqChangedEventHandler
    Public Event LFHighPassBypassClicked As LFHighPassBypassClickedEventHandler

#End Region
#Region "LF HighPass Event Handlers"

#Region "LFHighPassType_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' NewType is passed through unchanged, and the type selector itself is what gets dirtied. If
    ''' it is a DomainUpDown, the logged value is its SelectedItem text.
    ''' </summary>
    Private Sub LFHighPassType_SelectedItemChanged(ByVal NewType As String) Handles _CrossoverPanel.LFHighPassTypeChanged
        Dirty(_CrossoverPanel.LFHighPassType)
        RaiseEvent LFHighPassTypeChanged(NewType)
    End Sub
#End Region

#Region "LFHighPassSlope_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' NewSlope is passed through as an Integer after the slope selector is dirtied.
    ''' </summary>
    Private Sub LFHighPassSlope_SelectedItemChanged(ByVal NewSlope As Integer) Handles _CrossoverPanel.LFHighPassSlopeChanged
        Dirty(_CrossoverPanel.LFHighPassSlope)
        RaiseEvent LFHighPassSlopeChanged(NewSlope)
    End Sub
#End Region
#Region "LFHighPassFreq_ValueChanged Event Handler"
    ''' <summary>
    ''' NewFreq is passed through after the frequency control is dirtied; the control must have
    ''' focus for the change to be recorded.
    ''' </summary>
    Private Sub LFHighPassFreq_ValueChanged(ByVal NewFreq As Integer) Handles _CrossoverPanel.LFHighPassFreqChanged
        Dirty(_CrossoverPanel.LFHighPassFreq)
        RaiseEvent LFHighPassFreqChanged(NewFreq)
    End Sub
#End Region
#Region "LFHighPassBypass_Click Event Handler"
    ''' <summary>
    ''' BypassOn is passed through. Dirty logs buttons only when "EQBypass" is in their name, so a
    ''' bypass button here enables saving without a log line.
    ''' </summary>
    Private Sub LFHighPassBypass_Click(ByVal BypassOn As Boolean) Handles _CrossoverPanel.LFHighPassBypassClicked
        Dirty(_CrossoverPanel.LFHighPassBypass)
        RaiseEvent LFHighPassBypassClicked(BypassOn)
    End Sub
#End Region
#End Region
#End Region

#Region "LF LowPass Events"
    '-----------------------LF LowPass Events------------------------'

#Region "LF LowPass Event Declarations"
    ''' <summary>
    ''' The LF low-pass events carry the crossover low-pass. The limiter low-pass from the
    ''' engineering panel is raised separately as LFLimiterLowPass....
    ''' </summary>
    Public Event LFLowPassTypeChanged As LFLowPassTypeChangedEventHandler
    Public Event LFLowPassSlopeChanged As LFLowPassSlopeChangedEventHandler
    Public Event LFLowPassFreqChanged As LFLowPassFreqChangedEventHandler
    Public Event LFLowPassBypassClicked As LFLowPassBypassClickedEventHandler

#End Region

#Region "LF LowPass Event Handlers"

#Region "LFLowPassType_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' NewType is re-raised after the crossover LF low-pass type selector is dirtied.
    ''' </summary>
    Private Sub LFLowPassType_SelectedItemChanged(ByVal NewType As String) Handles _CrossoverPanel.LFLowPassTypeChanged
        Dirty(_CrossoverPanel.LFLowPassType)
        RaiseEvent LFLowPassTypeChanged(NewType)
    End Sub
#End Region

#Region "LFLowPassSlope_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' NewSlope is re-raised after the LF low-pass slope selector is dirtied.
    ''' </summary>
    Private Sub LFLowPassSlope_SelectedItemChanged(ByVal NewSlope As Integer) Handles _CrossoverPanel.LFLowPassSlopeChanged
        Dirty(_CrossoverPanel.LFLowPassSlope)
        RaiseEvent LFLowPassSlopeChanged(NewSlope)
    End Sub
#End Region
#Region "LFLowPassFreq_ValueChanged Event Handler"
    ''' <summary>
    ''' NewFreq is re-raised after the LF low-pass frequency control is dirtied.
    ''' </summary>
    Private Sub LFLowPassFreq_ValueChanged(ByVal NewFreq As Integer) Handles _CrossoverPanel.LFLowPassFreqChanged
        Dirty(_CrossoverPanel.LFLowPassFreq)
        RaiseEvent LFLowPassFreqChanged(NewFreq)
    End Sub
#End Region
#Region "LFLowPassBypass_Click Event Handler"
    ''' <summary>
    ''' BypassOn is re-raised after the LF low-pass bypass control is dirtied.
    ''' </summary>
    Private Sub LFLowPassBypass_Click(ByVal BypassOn As Boolean) Handles _CrossoverPanel.LFLowPassBypassClicked
        Dirty(_CrossoverPanel.LFLowPassBypass)
        RaiseEvent LFLowPassBypassClicked(BypassOn)
    End Sub

#End Region

#End Region
#End Region

#Region "LF EQ Events"
    '------------------------------LF EQ Events----------------------'

#Region "LF EQ Event Declarations"
    ''' <summary>
    ''' LF EQ events carry the band number and its new value; the handlers find the band's control
    ''' by name inside LFEQBox.
    ''' </summary>
    Public Event LFEQBandwidthChanged As LFEQBandwidthChangedEventHandler
    Public Event LFEQFrequencyChanged As LFEQFrequencyChangedEventHandler
    Public Event LFEQGainChanged As LFEQGainChangedEventHandler
#End Region

#Region "LF EQ Event Handlers"

#Region "LFEQBandwidth_Changed"
    ''' <summary>
    ''' EQNum picks the band control by name inside LFEQBox: EQNum 2 dirties "LFEQBandwidth2". The
    ''' name must exist, or Dirty receives Nothing and throws.
    ''' </summary>
    Private Sub LFEQBandwidth_Changed(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _CrossoverPanel.LFEQBandwidthChanged
        Dirty(_CrossoverPanel.LFEQBox.Controls("LFEQBandwidth" + EQNum.ToString))
        RaiseEvent LFEQBandwidthChanged(EQNum, NewValue)
    End Sub
#End Region

#Region "LFEQFrequency_Changed"
    ''' <summary>
    ''' Same lookup with the "LFEQFrequency" prefix; the frequency arrives as an Integer while
    ''' bandwidth and gain arrive as Double.
    ''' </summary>
    Private Sub LFEQFrequency_Changed(ByVal EQNum As Integer, ByVal NewValue As Integer) Handles _CrossoverPanel.LFEQFrequencyChanged
        Dirty(_CrossoverPanel.LFEQBox.Controls("LFEQFrequency" + EQNum.ToString))
        RaiseEvent LFEQFrequencyChanged(EQNum, NewValue)
    End Sub
#End Region

#Region "LFEQGain_Changed"
    ''' <summary>
    ''' Same lookup with the "LFEQGain" prefix.
    ''' </summary>
    Private Sub LFEQGain_Changed(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _CrossoverPanel.LFEQGainChanged
        Dirty(_CrossoverPanel.LFEQBox.Controls("LFEQGain" + EQNum.ToString))
        RaiseEvent LFEQGainChanged(EQNum, NewValue)
    End Sub
#End Region

#End Region
#End Region

#Region "LF Gain and Delay Events"
    '-------------------------LF Gain and Delay Events---------------'

#Region "LF Gain and Delay Event Declarations"
    ''' <summary>
    ''' LF gain, polarity invert and delay events from the crossover panel.
    ''' </summary>
    Public Event LFGainChanged As LFGainChangedEventHandler
    Public Event LFGainInvert As LFGainInvertEventHandler
    Public Event LFDelayChanged As LFDelayChangedEventHandler

#End Region

#Region "LF Gain and Delay Event Handlers"

#Region "LFGain_Changed and LFGainInvertButton_Click"
    ''' <summary>
    ''' NewValue is passed through after the LF gain control is dirtied.
    ''' </summary>
    Private Sub LFGain_Changed(ByVal NewValue As Double) Handles _CrossoverPanel.LFGainChanged
        Dirty(_CrossoverPanel.LFGain)
        RaiseEvent LFGainChanged(NewValue)
    End Sub

    ''' <summary>
    ''' Inverted is passed through after the invert button is dirtied. It is a button without
    ''' "EQBypass" in its name, so no log line results.
    ''' </summary>
    Private Sub LFGainInvertButton_Click(ByVal Inverted As Boolean) Handles _CrossoverPanel.LFGainInvert
        Dirty(_CrossoverPanel.LFGainInvertButton)
        RaiseEvent LFGainInvert(Inverted)
    End Sub
#End Region

    ''' <summary>
    ''' NewValue is passed through after the LF delay control is dirtied.
    ''' </summary>
    Private Sub LFDelay_Changed(ByVal NewValue As Double) Handles _CrossoverPanel.LFDelayChanged
        Dirty(_CrossoverPanel.LFDelay)
        RaiseEvent LFDelayChanged(NewValue)
    End Sub


#End Region

#End Region

#Region "MF HighPass Events"
    '------------------------------MF HighPass Events----------------'

#Region "MF HighPass Event Declarations"
    ''' <summary>
    ''' The MF high-pass events mirror the LF group, each dirtying the MF control on
    ''' _CrossoverPanel.
    ''' </summary>
    Public Event MFHighPassTypeChanged As MFHighPassTypeChangedEventHandler
    Public Event MFHighPassSlopeChanged As MFHighPassSlopeChangedEventHandler
    Public Event MFHighPassFreqChanged As MFHighPassFreqChangedEventHandler
    Public Event MFHighPassBypassClicked As MFHighPassBypassClickedEventHandler

#End Region

#Region "MF HighPass Event Handlers"
#Region "MFHighPassType_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' NewType is re-raised after the MF high-pass type selector is dirtied.
    ''' </summary>
    Private Sub MFHighPassType_SelectedItemChanged(ByVal NewType As String) Handles _CrossoverPanel.MFHighPassTypeChanged
        Dirty(_CrossoverPanel.MFHighPassType)
        RaiseEvent MFHighPassTypeChanged(NewType)
    End Sub
#End Region

#Region "MFHighPassSlope_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' NewSlope is re-raised after the MF high-pass slope selector is dirtied.
    ''' </summary>
    Private Sub MFHighPassSlope_SelectedItemChanged(ByVal NewSlope As Integer) Handles _CrossoverPanel.MFHighPassSlopeChanged
        Dirty(_CrossoverPanel.MFHighPassSlope)
        RaiseEvent MFHighPassSlopeChanged(NewSlope)
    End Sub
#End Region
#Region "MFHighPassFreq_ValueChanged Event Handler"
    ''' <summary>
    ''' NewFreq is re-raised after the MF high-pass frequency control is dirtied.
    ''' </summary>
    Private Sub MFHighPassFreq_ValueChanged(ByVal NewFreq As Integer) Handles _CrossoverPanel.MFHighPassFreqChanged
        Dirty(_CrossoverPanel.MFHighPassFreq)
        RaiseEvent MFHighPassFreqChanged(NewFreq)
    End Sub
#End Region
#Region "MFHighPassBypass_Click Event Handler"
    ''' <summary>
    ''' BypassOn is re-raised after the MF high-pass bypass control is dirtied.
    ''' </summary>
    Private Sub MFHighPassBypass_Click(ByVal BypassOn As Boolean) Handles _CrossoverPanel.MFHighPassBypassClicked
        Dirty(_CrossoverPanel.MFHighPassBypass)
        RaiseEvent MFHighPassBypassClicked(BypassOn)
    End Sub
#End Region
#End Region
#End Region

#Region "MF LowPass Events"
    '-----------------------------MF LowPass Events------------------'

#Region "MF LowPass Event Declarations"
    ''' <summary>
    ''' The MF crossover low-pass events are distinct from any limiter filter events raised from the
    ''' engineering panel.
    ''' </summary>
    Public Event MFLowPassTypeChanged As MFLowPassTypeChangedEventHandler
    Public Event MFLowPassSlopeChanged As MFLowPassSlopeChangedEventHandler
    Public Event MFLowPassFreqChanged As MFLowPassFreqChangedEventHandler
    Public Event MFLowPassBypassClicked As MFLowPassBypassClickedEventHandler
#End Region


#Region "MF LowPass Event Handlers"

#Region "MFLowPassType_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' NewType is re-raised after the MF low-pass type selector is dirtied.
    ''' </summary>
    Private Sub MFLowPassType_SelectedItemChanged(ByVal NewType As String) Handles _CrossoverPanel.MFLowPassTypeChanged
        Dirty(_CrossoverPanel.MFLowPassType)
        RaiseEvent MFLowPassTypeChanged(NewType)
    End Sub
#End Region

#Region "MFLowPassSlope_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' NewSlope is re-raised after the MF low-pass slope selector is dirtied.
    ''' </summary>
    Private Sub MFLowPassSlope_SelectedItemChanged(ByVal NewSlope As Integer) Handles _CrossoverPanel.MFLowPassSlopeChanged
        Dirty(_CrossoverPanel.MFLowPassSlope)
        RaiseEvent MFLowPassSlopeChanged(NewSlope)
    End Sub
#End Region
#Region "MFLowPassFreq_ValueChanged Event Handler"
    ''' <summary>
    ''' NewFreq is re-raised after the MF low-pass frequency control is dirtied.
    ''' </summary>
    Private Sub MFLowPassFreq_ValueChanged(ByVal NewFreq As Integer) Handles _CrossoverPanel.MFLowPassFreqChanged
        Dirty(_CrossoverPanel.MFLowPassFreq)
        RaiseEvent MFLowPassFreqChanged(NewFreq)
    End Sub
#End Region
#Region "MFLowPassBypass_Click Event Handler"
    ''' <summary>
    ''' BypassOn is re-raised after the MF low-pass bypass control is dirtied.
    ''' </summary>
    Private Sub MFLowPassBypass_Click(ByVal BypassOn As Boolean) Handles _CrossoverPanel.MFLowPassBypassClicked
        Dirty(_CrossoverPanel.MFLowPassBypass)
        RaiseEvent MFLowPassBypassClicked(BypassOn)
    End Sub

#End Region

#End Region
#End Region

#Region "MF EQ Events"
    '-------------------------------MF EQ Events---------------------'

#Region "MF EQ Event Declarations"
    ''' <summary>
    ''' MF EQ events, with band controls found by name inside MFEQBox.
    ''' </summary>
    Public Event MFEQBandwidthChanged As MFEQBandwidthChangedEventHandler
    Public Event MFEQFrequencyChanged As MFEQFrequencyChangedEventHandler
    Public Event MFEQGainChanged As MFEQGainChangedEventHandler
#End Region

#Region "MF EQ Event Handlers"

#Region "MFEQBandwidth_Changed"
    ''' <summary>
    ''' EQNum 3, for example, dirties "MFEQBandwidth3"; a band number without a matching control
    ''' makes Dirty throw.
    ''' </summary>
    Private Sub MFEQBandwidth_Changed(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _CrossoverPanel.MFEQBandwidthChanged
        Dirty(_CrossoverPanel.MFEQBox.Controls("MFEQBandwidth" + EQNum.ToString))
        RaiseEvent MFEQBandwidthChanged(EQNum, NewValue)
    End Sub
#End Region

#Region "MFEQFrequency_Changed"
    ''' <summary>
    ''' Same lookup with the "MFEQFrequency" prefix.
    ''' </summary>
    Private Sub MFEQFrequency_Changed(ByVal EQNum As Integer, ByVal NewValue As Integer) Handles _CrossoverPanel.MFEQFrequencyChanged
        Dirty(_CrossoverPanel.MFEQBox.Controls("MFEQFrequency" + EQNum.ToString))
        RaiseEvent MFEQFrequencyChanged(EQNum, NewValue)
    End Sub
#End Region

#Region "MFEQGain_Changed"
    ''' <summary>
    ''' Same lookup with the "MFEQGain" prefix.
    ''' </summary>
    Private Sub MFEQGain_Changed(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _CrossoverPanel.MFEQGainChanged
        Dirty(_CrossoverPanel.MFEQBox.Controls("MFEQGain" + EQNum.ToString))
        RaiseEvent MFEQGainChanged(EQNum, NewValue)
    End Sub
#End Region

#End Region
#End Region

#Region "MF Gain and Delay Events"
    '------------------------------MF Gain and Delay Events-----------'
#Region "MF Gain and Delay Event Declarations"
    ''' <summary>
    ''' MF gain, invert and delay events from the crossover panel.
    ''' </summary>
    Public Event MFGainChanged As MFGainChangedEventHandler
    Public Event MFGainInvert As MFGainInvertEventHandler
    Public Event MFDelayChanged As MFDelayChangedEventHandler
#End Region

#Region "MF Gain and Delay Event Handlers"

#Region "MFGain_Changed and MFGainInvertButton_Click"
    ''' <summary>
    ''' NewValue is re-raised after MFGain is dirtied.
    ''' </summary>
    Private Sub MFGain_Changed(ByVal NewValue As Double) Handles _CrossoverPanel.MFGainChanged
        Dirty(_CrossoverPanel.MFGain)
        RaiseEvent MFGainChanged(NewValue)
    End Sub

    ''' <summary>
    ''' Inverted is re-raised after the MF invert button is dirtied.
    ''' </summary>
    Private Sub MFGainInvertButton_Click(ByVal Inverted As Boolean) Handles _CrossoverPanel.MFGainInvert
        Dirty(_CrossoverPanel.MFGainInvertButton)
        RaiseEvent MFGainInvert(Inverted)
    End Sub
#End Region

    ''' <summary>
    ''' NewValue is re-raised after MFDelay is dirtied.
    ''' </summary>
    Private Sub MFDelay_Changed(ByVal NewValue As Double) Handles _CrossoverPanel.MFDelayChanged
        Dirty(_CrossoverPanel.MFDelay)
        RaiseEvent MFDelayChanged(NewValue)
    End Sub

#End Region
#End Region

#Region "HF HighPass Events"
    '-------------------------HF HighPass Events---------------------'

#Region "HF HighPass Event Declarations"
    ''' <summary>
    ''' The HF group has high-pass events only; there is no HF crossover low-pass here.
    ''' </summary>
    Public Event HFHighPassTypeChanged As HFHighPassTypeChangedEventHandler
    Public Event HFHighPassSlopeChanged As HFHighPassSlopeChangedEventHandler
    Public Event HFHighPassFreqChanged As HFHighPassFreqChangedEventHandler
    Public Event HFHighPassBypassClicked As HFHighPassBypassClickedEventHandler
#End Region

#Region "HF HighPass Event Handlers"
#Region "HFHighPassType_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' NewType is re-raised after the HF high-pass type selector is dirtied.
    ''' </summary>
    Private Sub HFHighPassType_SelectedItemChanged(ByVal NewType As String) Handles _CrossoverPanel.HFHighPassTypeChanged
        Dirty(_CrossoverPanel.HFHighPassType)
        RaiseEvent HFHighPassTypeChanged(NewType)
    End Sub
#End Region

#Region "HFHighPassSlope_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' NewSlope is re-raised after the HF high-pass slope selector is dirtied.
    ''' </summary>
    Private Sub HFHighPassSlope_SelectedItemChanged(ByVal NewSlope As Integer) Handles _CrossoverPanel.HFHighPassSlopeChanged
        Dirty(_CrossoverPanel.HFHighPassSlope)
        RaiseEvent HFHighPassSlopeChanged(NewSlope)
    End Sub
#End Region
#Region "HFHighPassFreq_ValueChanged Event Handler"
    ''' <summary>
    ''' NewFreq is re-raised after the HF high-pass frequency control is dirtied.
    ''' </summary>
    Private Sub HFHighPassFreq_ValueChanged(ByVal NewFreq As Integer) Handles _CrossoverPanel.HFHighPassFreqChanged
        Dirty(_CrossoverPanel.HFHighPassFreq)
        RaiseEvent HFHighPassFreqChanged(NewFreq)
    End Sub
#End Region
#Region "HFHighPassBypass_Click Event Handler"
    ''' <summary>
    ''' BypassOn is re-raised after the HF high-pass bypass control is dirtied.
    ''' </summary>
    Private Sub HFHighPassBypass_Click(ByVal BypassOn As Boolean) Handles _CrossoverPanel.HFHighPassBypassClicked
        Dirty(_CrossoverPanel.HFHighPassBypass)
        RaiseEvent HFHighPassBypassClicked(BypassOn)
    End Sub

#End Region

#End Region
#End Region

#Region "HF EQ Events"
    '------------------------------HF EQ Events----------------------'

#Region "HF EQ Event Declarations"
    ''' <summary>
    ''' HF EQ events, with band controls found by name inside HFEQBox.
    ''' </summary>
    Public Event HFEQBandwidthChanged As HFEQBandwidthChangedEventHandler
    Public Event HFEQFrequencyChanged As HFEQFrequencyChangedEventHandler
    Public Event HFEQGainChanged As HFEQGainChangedEventHandler
#End Region

#Region "HF EQ Event Handlers"

#Region "HFEQBandwidth_Changed"
    ''' <summary>
    ''' EQNum 1, for example, dirties "HFEQBandwidth1" inside HFEQBox.
    ''' </summary>
    Private Sub HFEQBandwidth_Changed(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _CrossoverPanel.HFEQBandwidthChanged
        Dirty(_CrossoverPanel.HFEQBox.Controls("HFEQBandwidth" + EQNum.ToString))
        RaiseEvent HFEQBandwidthChanged(EQNum, NewValue)
    End Sub
#End Region

#Region "HFEQFrequency_Changed"
    ''' <summary>
    ''' Same lookup with the "HFEQFrequency" prefix.
    ''' </summary>
    Private Sub HFEQFrequency_Changed(ByVal EQNum As Integer, ByVal NewValue As Integer) Handles _CrossoverPanel.HFEQFrequencyChanged
        Dirty(_CrossoverPanel.HFEQBox.Controls("HFEQFrequency" + EQNum.ToString))
        RaiseEvent HFEQFrequencyChanged(EQNum, NewValue)
    End Sub
#End Region

#Region "HFEQGain_Changed"
    ''' <summary>
    ''' Same lookup with the "HFEQGain" prefix.
    ''' </summary>
    Private Sub HFEQGain_Changed(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _CrossoverPanel.HFEQGainChanged
        Dirty(_CrossoverPanel.HFEQBox.Controls("HFEQGain" + EQNum.ToString))
        RaiseEvent HFEQGainChanged(EQNum, NewValue)
    End Sub
#End Region

#End Region
#End Region

#Region "HF Gain and Delay Events"
    '-------------------------HF Gain and Delay Events---------------'
#Region "HF Gain and Delay Event Declarations"
    ''' <summary>
    ''' The HF delay event is declared with the custom events below.
    ''' </summary>
    Public Event HFGainChanged As HFGainChangedEventHandler
    Public Event HFGainInvert As HFGainInvertEventHandler
#End Region
#Region "HF Gain and Delay Event Handlers"

#Region "HFGain_Changed and HFGainInvertButton_Click"
    ''' <summary>
    ''' NewValue is re-raised after HFGain is dirtied.
    ''' </summary>
    Private Sub HFGain_Changed(ByVal NewValue As Double) Handles _CrossoverPanel.HFGainChanged
        Dirty(_CrossoverPanel.HFGain)
        RaiseEvent HFGainChanged(NewValue)
    End Sub

    ''' <summary>
    ''' Inverted is re-raised after the HF invert button is dirtied.
    ''' </summary>
    Private Sub HFGainInvertButton_Click(ByVal Inverted As Boolean) Handles _CrossoverPanel.HFGainInvert
        Dirty(_CrossoverPanel.HFGainInvertButton)
        RaiseEvent HFGainInvert(Inverted)
    End Sub
#End Region

#End Region

#End Region

    'Class that add BigAmpPanel custom events.
    '' Custom Events Definitions/Handlers
    'HF
    '''<summary>Raised when the HF Delay is changed</summary>
    Public Event HFDelayChanged As HFDelayChangedEventHandler
    'LF Excursion
    '''<summary>Raised when the LF Excursion Bandwidth is changed</summary>
    Public Event LFExcursionBandwidthChanged As LFExcursionBandwidthChangedEventHandler
    '''<summary>Raised when the LF Excursion Frequency is changed</summary>
    Public Event LFExcursionFrequencyChanged As LFExcursionFrequencyChangedEventHandler
    '''<summary>Raised when the LF Excursion Gain is changed</summary>
    Public Event LFExcursionGainChanged As LFExcursionGainChangedEventHandler
    'LF Thermal Limiter
    '''<summary>Raised when the LF Thermal Bypass is changed</summary>
    Public Event LFThermalBypassChanged As LFThermalBypassChangedEventHandler
    '''<summary>Raised when the LF Thermal Limiter Set New Limit is clicked</summary>
    Public Event LFThermalSetNewLimit As LFThermalSetNewLimitEventHandler
    '''<summary>Raised when LF Thermal Limiter Variables are changed</summary>
    Public Event LFThermalLimitChanged As LFThermalLimitChangedEventHandler
    'Raised when LF Thermal Ratio is changed
    Public Event LFThermalRatioChanged As LFThermalRatioChangedEventHandler
    'Raised when LF Thermal Attack Time is changed
    Public Event LFThermalAttackTimeChanged As LFThermalAttackTimeChangedEventHandler
    'Raised when LF Thermal Release Time is changed
    Public Event LFThermalReleaseTimeChanged As LFThermalReleaseTimeChangedEventHandler
    'Raised when LF Thermal Soft Knee is changed
    Public Event LFThermalSoftKneeChanged As LFThermalSoftKneeChangedEventHandler
    'LF Peak Limiter
    '''<summary>Raised when the LF Peak Limiter Bypass is changed</summary>
    Public Event LFPeakBypassChanged As LFPeakBypassChangedEventHandler
    '''<summary>Raised when the LF Peak Limiter Set New Limit is clicked</summary>
    Public Event LFPeakSetNewLimit As LFPeakSetNewLimitEventHandler
    '''<summary>Raised when LF Peak Limiter Variables are changed</summary>
    Public Event LFPeakLimitChanged As LFPeakLimitChangedEventHandler
    'Raised when LF Peak Ratio is changed
    Public Event LFPeakRatioChanged As LFPeakRatioChangedEventHandler
    'Raised when LF Peak Attack Time is changed
    Public Event LFPeakAttackTimeChanged As LFPeakAttackTimeChangedEventHandler
    'Raised when LF Peak Release Time is changed
    Public Event LFPeakReleaseTimeChanged As LFPeakReleaseTimeChangedEventHandler
    'Raised when LF Peak Soft Knee is changed
    Public Event LFPeakSoftKneeChanged As LFPeakSoftKneeChangedEventHandler
    'LF Limiter LowPass
    '''<summary>Raised when the LF Limiter LowPass Filter Type is selected</summary>
    Public Event LFLimiterLowPassTypeChanged As LFLimiterLowPassTypeChangedEventHandler
    '''<summary>Raised when the LF Limiter LowPass Filter Slope is selected</summary>
    Public Event LFLimiterLowPassSlopeChanged As LFLimiterLowPassSlopeChangedEventHandler
    '''<summary>Raised when the LF Limiter LowPass Filter Frequency is selected</summary>
    Public Event LFLimiterLowPassFrequencyChanged As LFLimiterLowPassFrequencyChangedEventHandler
    '''<summary>Raised when the LF Limiter LowPass Filter bypass is selected</summary>
    Public Event LFLimiterLowPassBypassClicked As LFLimiterLowPassBypassClickedEventHandler

    'MF Excursion
    '''<summary>Raised when the MF Excursion Bandwidth is changed</summary>
    Public Event MFExcursionBandwidthChanged As MFExcursionBandwidthChangedEventHandler
    '''<summary>Raised when the MF Excursion Frequency is changed</summary>
    Public Event MFExcursionFrequencyChanged As MFExcursionFrequencyChangedEventHandler
    '''<summary>Raised when the MF Excursion Gain is changed</summary>
    Public Event MFExcursionGainChanged As MFExcursionGainChangedEventHandler
    'MF Thermal Limiter
    '''<summary>Raised when the MF Thermal Bypass is changed</summary>
    Public Event MFThermalBypassChanged As MFThermalBypassChangedEventHandler
    '''<summary>Raised when the MF Thermal Limiter Set New Limit is clicked</summary>
    Public Event MFThermalSetNewLimit As MFThermalSetNewLimitEventHandler
    '''<summary>Raised when MF Thermal Limiter Variables are changed</summary>
    Public Event MFThermalLimitChanged As MFThermalLimitChangedEventHandler
    'Raised when MF Thermal Ratio is changed
    Public Event MFThermalRatioChanged As MFThermalRatioChangedEventHandler
    'Raised when MF Thermal Attack Time is changed
    Public Event MFThermalAttackTimeChanged As MFThermalAttackTimeChangedEventHandler
    'Raised when MF Thermal Release Time is changed
    Public Event MFThermalReleaseTimeChanged As MFThermalReleaseTimeChangedEventHandler
    'Raised when MF Thermal Soft Knee is changed
    Public Event MFThermalSoftKneeChanged As MFThermalSoftKneeChangedEventHandler
    'MF Peak Limiter
    '''<summary>Raised when the MF Peak Limiter Bypass is changed</summary>
    Public Event MFPeakBypassChanged As MFPeakBypassChangedEventHandler
    '''<summary>Raised when the MF Peak Limiter Set New Limit is clicked</summary>
    Public Event MFPeakSetNewLimit As MFPeakSetNewLimitEventHandler
    '''<summary>Raised when MF Peak Limiter Variables are changed</summary>
    Public Event MFPeakLimitChanged As MFPeakLimitChangedEventHandler
    'Raised when MF Peak Ratio is changed
    Public Event MFPeakRatioChanged As MFPeakRatioChangedEventHandler
    'Raised when MF Peak Attack Time is changed
    Public Event MFPeakAttackTimeChanged As MFPeakAttackTimeChangedEventHandler
    'Raised when MF Peak Release Time is changed
    Public Event MFPeakReleaseTimeChanged As MFPeakReleaseTimeChangedEventHandler

    '' Custom Event Handlers
    'HF
    '''<summary>Handles HFDelayChanged (CrossoverPanel.HFDelayChanged)</summary>
    '''<param name="NewValue">The new value that is passed to HFDelayChanged</param>
    Private Sub HFDelay_Changed(ByVal NewValue As Double) Handles _CrossoverPanel.HFDelayChanged
        ' HFDelay itself is what gets dirtied, so the change is recorded only while that control
        ' has focus.
        Dirty(_CrossoverPanel.HFDelay)
        RaiseEvent HFDelayChanged(NewValue)
    End Sub
    'LF Excursion
    '''<summary>Handles LFExcursionBandwidthChanged (EngineeringPanel.LFExcursionBandwidthChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFExcursionBandwidthChanged</param>
    Private Sub LFExcursionBandwidth_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFExcursionBandwidthChanged
        ' Engineering-panel handlers start here. Each one dirties the named control on
        ' _EngineeringPanel and re-raises under the public event of the same role.
        Dirty(_EngineeringPanel.LFExcursionBandwidth)
        RaiseEvent LFExcursionBandwidthChanged(NewValue)
    End Sub
    '''<summary>Handles LFExcursionFrequencyChanged (EngineeringPanel.LFExcursionFrequencyChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFExcursionFrequencyChanged</param>
    Private Sub LFExcursionFrequency_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.LFExcursionFrequencyChanged
        ' The excursion frequency arrives as an Integer, while bandwidth and gain arrive as
        ' Double.
        Dirty(_EngineeringPanel.LFExcursionFrequency)
        RaiseEvent LFExcursionFrequencyChanged(NewValue)
    End Sub
    '''<summary>Handles LFExcursionGainChanged (EngineeringPanel.LFExcursionGainChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFExcursionGainChanged</param>
    Private Sub LFExcursionGain_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFExcursionGainChanged
        ' NewValue is re-raised after the LF excursion gain control is dirtied.
        Dirty(_EngineeringPanel.LFExcursionGain)
        RaiseEvent LFExcursionGainChanged(NewValue)
    End Sub
    'LF Thermal Limiter
    '''<summary>Handles LFThermalBypassChanged (EngineeringPanel.LFThermalBypassClicked)</summary>
    '''<param name="Bypass">True if thermal is bypassed.</param>
    Private Sub LFThermalBypass_Changed(ByVal Bypass As Boolean) Handles _EngineeringPanel.LFThermalBypassClicked
        ' Thermal bypass is re-raised without Dirty, so toggling it neither enables saving nor
        ' logs; the peak bypass handlers for all three bands do the same.
        RaiseEvent LFThermalBypassChanged(Bypass)
    End Sub
    '''<summary>Handles LFThermalLimitSetNewButton_Clicked (EngineeringPanel.LFThermalSetNewLimit)</summary>
    Private Sub LFThermalLimitSetNewButton_Clicked() Handles _EngineeringPanel.LFThermalSetNewLimit
        ' If LFThermalSetNewButton is a Button, Dirty's button branch logs only "EQBypass" names.
        ' The click then enables saving and raises ObjectDirty but writes no log line.
        Dirty(_EngineeringPanel.LFThermalSetNewButton)
        RaiseEvent LFThermalSetNewLimit()
    End Sub
    '''<summary>Handles LFThermalLimitChanged (EngineeringPanel.LFThermalLimitChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFThermalLimitChanged</param>
    Private Sub LFThermalLimitVariables_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFThermalLimitChanged
        ' NewValue is re-raised after the LF thermal limit control is dirtied.
        Dirty(_EngineeringPanel.LFThermalLimit)
        RaiseEvent LFThermalLimitChanged(NewValue)
    End Sub
    '''<summary>Handles LFThermalRatioChanged (EngineeringPanel.LFThermalRatioChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFThermalRatioChanged</param>
    Private Sub LFThermalRatio_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.LFThermalRatioChanged
        ' The ratio arrives as an Integer, unlike the Double attack, release and soft-knee values.
        Dirty(_EngineeringPanel.LFThermalRatio)
        RaiseEvent LFThermalRatioChanged(NewValue)
    End Sub
    '''<summary>Handles LFThermalAttackTimeChanged (EngineeringPanel.LFThermalAttackTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFThermalAttackTimeChanged</param>
    Private Sub LFThermalAttackTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFThermalAttackTimeChanged
        ' NewValue is re-raised after the LF thermal attack control is dirtied.
        Dirty(_EngineeringPanel.LFThermalAttackTime)
        RaiseEvent LFThermalAttackTimeChanged(NewValue)
    End Sub
    '''<summary>Handles LFThermalReleaseTimeChanged (EngineeringPanel.LFThermalReleaseTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFThermalReleaseTimeChanged</param>
    Private Sub LFThermalReleaseTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFThermalReleaseTimeChanged
        ' NewValue is re-raised after the LF thermal release control is dirtied.
        Dirty(_EngineeringPanel.LFThermalReleaseTime)
        RaiseEvent LFThermalReleaseTimeChanged(NewValue)
    End Sub
    '''<summary>Handles LFThermalSoftKneeChanged (EngineeringPanel.LFThermalSoftKneeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFThermalSoftKneeChanged</param>
    Private Sub LFThermalSoftKnee_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFThermalSoftKneeChanged
        ' NewValue is re-raised after the LF thermal soft-knee control is dirtied.
        Dirty(_EngineeringPanel.LFThermalSoftKnee)
        RaiseEvent LFThermalSoftKneeChanged(NewValue)
    End Sub
    'LF Peak Limiter
    '''<summary>Handles LFPeakBypassChanged (EngineeringPanel.LFPeakBypassClicked)</summary>
    '''<param name="Bypass">True if peak is bypassed.</param>
    Private Sub LFPeakBypass_Changed(ByVal Bypass As Boolean) Handles _EngineeringPanel.LFPeakBypassClicked
        ' Passed straight through without Dirty, like the thermal bypass.
        RaiseEvent LFPeakBypassChanged(Bypass)
    End Sub
    '''<summary>Handles LFPeakLimitSetNewButton_Clicked (EngineeringPanel.LFPeakSetNewLimit)</summary>
    Private Sub LFPeakLimitSetNewButton_Clicked() Handles _EngineeringPanel.LFPeakSetNewLimit
        ' The peak set-new-limit button is dirtied like the thermal one, so saving is enabled and
        ' nothing is logged if it is a plain Button.
        Dirty(_EngineeringPanel.LFPeakSetNewButton)
        RaiseEvent LFPeakSetNewLimit()
    End Sub
    '''<summary>Handles LFPeakLimitChanged (EngineeringPanel.LFPeakLimitChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFPeakLimitChanged</param>
    Private Sub LFPeakLimitVariables_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFPeakLimitChanged
        ' NewValue is re-raised after the LF peak limit control is dirtied.
        Dirty(_EngineeringPanel.LFPeakLimit)
        RaiseEvent LFPeakLimitChanged(NewValue)
    End Sub
    '''<summary>Handles LFPeakRatioChanged (EngineeringPanel.LFPeakRatioChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFPeakRatioChanged</param>
    Private Sub LFPeakRatio_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.LFPeakRatioChanged
        ' The peak ratio is an Integer, like the thermal ratio.
        Dirty(_EngineeringPanel.LFPeakRatio)
        RaiseEvent LFPeakRatioChanged(NewValue)
    End Sub
    '''<summary>Handles LFPeakAttackTimeChanged (EngineeringPanel.LFPeakAttackTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFPeakAttackTimeChanged</param>
    Private Sub LFPeakAttackTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFPeakAttackTimeChanged
        ' NewValue is re-raised after the LF peak attack control is dirtied.
        Dirty(_EngineeringPanel.LFPeakAttackTime)
        RaiseEvent LFPeakAttackTimeChanged(NewValue)
    End Sub
    '''<summary>Handles LFPeakReleaseTimeChanged (EngineeringPanel.LFPeakReleaseTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFPeakReleaseTimeChanged</param>
    Private Sub LFPeakReleaseTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFPeakReleaseTimeChanged
        ' NewValue is re-raised after the LF peak release control is dirtied.
        Dirty(_EngineeringPanel.LFPeakReleaseTime)
        RaiseEvent LFPeakReleaseTimeChanged(NewValue)
    End Sub
    '''<summary>Handles LFPeakSoftKneeChanged (EngineeringPanel.LFPeakSoftKneeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFPeakSoftKneeChanged</param>
    Private Sub LFPeakSoftKnee_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFPeakSoftKneeChanged
        ' NewValue is re-raised after the LF peak soft-knee control is dirtied.
        Dirty(_EngineeringPanel.LFPeakSoftKnee)
        RaiseEvent LFPeakSoftKneeChanged(NewValue)
    End Sub
    'LF Limiter LowPass Filter
    '''<summary>Handles LFLimiterLowPassTypeChanged  (EngineeringPanel.LFLowPassTypeChanged)</summary>
    '''<param name="NewType">The new value that is passed to LFLimiterLowPassTypeChanged</param>
    Private Sub LFLowPass_TypeChanged(ByVal NewType As String) Handles _EngineeringPanel.LFLowPassTypeChanged
        ' The engineering panel's LF low-pass belongs to the limiter. It is re-raised as
        ' LFLimiterLowPassTypeChanged, apart from LFLowPassTypeChanged, which carries the
        ' crossover filter.
        Dirty(_EngineeringPanel.LFLowPassType)
        RaiseEvent LFLimiterLowPassTypeChanged(NewType)
    End Sub
    '''<summary>Handles LFLimiterLowPassSlopeChanged  (EngineeringPanel.LFLowPassSlopeChanged)</summary>
    '''<param name="NewSlope">The new value that is passed to LFLimiterLowPassSlopeChanged</param>
    Private Sub LFLowPass_SlopeChanged(ByVal NewSlope As Integer) Handles _EngineeringPanel.LFLowPassSlopeChanged
        ' NewSlope is re-raised as LFLimiterLowPassSlopeChanged.
        Dirty(_EngineeringPanel.LFLowPassSlope)
        RaiseEvent LFLimiterLowPassSlopeChanged(NewSlope)
    End Sub
    '''<summary>Raises LFLimiterLowPassFrequencyChanged when the LF Limiter LowPass Filter Frequency changes</summary>
    '''<param name="NewFreq">The new value that is passed to LFLimiterLowPassFrequencyChanged</param>
    Private Sub LFLowPass_FreqChanged(ByVal NewFreq As Integer) Handles _EngineeringPanel.LFLowPassFrequencyChanged
        ' NewFreq is re-raised as LFLimiterLowPassFrequencyChanged.
        Dirty(_EngineeringPanel.LFLowPassFreq)
        RaiseEvent LFLimiterLowPassFrequencyChanged(NewFreq)
    End Sub
    '''<summary>Raises LFLimiterLowPassBypassClicked when the LF Limiter LowPass Filter bypass changes</summary>
    '''<param name="NewBypass">The new value that is passed to LFLimiterLowPassBypassClicked</param>
    Private Sub LFLowPass_BypassChanged(ByVal NewBypass As Boolean) Handles _EngineeringPanel.LFLowPassBypassClicked
        ' NewBypass is dirtied and re-raised as LFLimiterLowPassBypassClicked.
        Dirty(_EngineeringPanel.LFLowPassBypass)
        RaiseEvent LFLimiterLowPassBypassClicked(NewBypass)
    End Sub

    'MF Excursion
    '''<summary>Handles MFExcursionBandwidthChanged (EngineeringPanel.MFExcursionBandwidthChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFExcursionBandwidthChanged</param>
    Private Sub MFExcursionBandwidth_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFExcursionBandwidthChanged
        ' The MF engineering handlers mirror the LF ones, each dirtying the MF control on
        ' _EngineeringPanel.
        Dirty(_EngineeringPanel.MFExcursionBandwidth)
        RaiseEvent MFExcursionBandwidthChanged(NewValue)
    End Sub
    '''<summary>Handles MFExcursionFrequencyChanged (EngineeringPanel.MFExcursionFrequencyChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFExcursionFrequencyChanged</param>
    Private Sub MFExcursionFrequency_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.MFExcursionFrequencyChanged
        ' NewValue is re-raised after the MF excursion frequency control is dirtied.
        Dirty(_EngineeringPanel.MFExcursionFrequency)
        RaiseEvent MFExcursionFrequencyChanged(NewValue)
    End Sub
    '''<summary>Handles MFExcursionGainChanged (EngineeringPanel.MFExcursionGainChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFExcursionGainChanged</param>
    Private Sub MFExcursionGain_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFExcursionGainChanged
        ' NewValue is re-raised after the MF excursion gain control is dirtied.
        Dirty(_EngineeringPanel.MFExcursionGain)
        RaiseEvent MFExcursionGainChanged(NewValue)
    End Sub
    'MF Thermal Limiter
    '''<summary>Handles MFThermalBypassChanged (EngineeringPanel.MFThermalBypassClicked)</summary>
    '''<param name="Bypass">True if thermal is bypassed.</param>
    Private Sub MFThermalBypass_Changed(ByVal Bypass As Boolean) Handles _EngineeringPanel.MFThermalBypassClicked
        ' No Dirty call, as with the LF thermal bypass.
        RaiseEvent MFThermalBypassChanged(Bypass)
    End Sub
    '''<summary>Handles MFThermalLimitSetNewButton_Clicked (EngineeringPanel.MFThermalSetNewLimit)</summary>
    Private Sub MFThermalLimitSetNewButton_Clicked() Handles _EngineeringPanel.MFThermalSetNewLimit
        ' Enables saving and raises ObjectDirty through Dirty, without a log line if the control
        ' is a plain Button.
        Dirty(_EngineeringPanel.MFThermalSetNewButton)
        RaiseEvent MFThermalSetNewLimit()
    End Sub
    '''<summary>Handles MFThermalLimitChanged (EngineeringPanel.MFThermalLimitChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFThermalLimitChanged</param>
    Private Sub MFThermalLimitVariables_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFThermalLimitChanged
        ' NewValue is re-raised after the MF thermal limit control is dirtied.
        Dirty(_EngineeringPanel.MFThermalLimit)
        RaiseEvent MFThermalLimitChanged(NewValue)
    End Sub
    '''<summary>Handles MFThermalRatioChanged (EngineeringPanel.MFThermalRatioChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFThermalRatioChanged</param>
    Private Sub MFThermalRatio_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.MFThermalRatioChanged
        ' NewValue is re-raised after the MF thermal ratio control is dirtied.
        Dirty(_EngineeringPanel.MFThermalRatio)
        RaiseEvent MFThermalRatioChanged(NewValue)
    End Sub
    '''<summary>Handles MFThermalAttackTimeChanged (EngineeringPanel.MFThermalAttackTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFThermalAttackTimeChanged</param>
    Private Sub MFThermalAttackTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFThermalAttackTimeChanged
        ' NewValue is re-raised after the MF thermal attack control is dirtied.
        Dirty(_EngineeringPanel.MFThermalAttackTime)
        RaiseEvent MFThermalAttackTimeChanged(NewValue)
    End Sub
    '''<summary>Handles MFThermalReleaseTimeChanged (EngineeringPanel.MFThermalReleaseTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFThermalReleaseTimeChanged</param>
    Private Sub MFThermalReleaseTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFThermalReleaseTimeChanged
        ' NewValue is re-raised after the MF thermal release control is dirtied.
        Dirty(_EngineeringPanel.MFThermalReleaseTime)
        RaiseEvent MFThermalReleaseTimeChanged(NewValue)
    End Sub
    '''<summary>Handles MFThermalSoftKneeChanged (EngineeringPanel.MFThermalSoftKneeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFThermalSoftKneeChanged</param>
    Private Sub MFThermalSoftKnee_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFThermalSoftKneeChanged
        ' NewValue is re-raised after the MF thermal soft-knee control is dirtied.
        Dirty(_EngineeringPanel.MFThermalSoftKnee)
        RaiseEvent MFThermalSoftKneeChanged(NewValue)
    End Sub
    'MF Peak Limiter
    '''<summary>Handles MFPeakBypassChanged (EngineeringPanel.MFPeakBypassClicked)</summary>
    '''<param name="Bypass">True if peak is bypassed.</param>
    Private Sub MFPeakBypass_Changed(ByVal Bypass As Boolean) Handles _EngineeringPanel.MFPeakBypassClicked
        ' No Dirty call for the peak bypass.
        RaiseEvent MFPeakBypassChanged(Bypass)
    End Sub
    '''<summary>Handles MFPeakLimitSetNewButton_Clicked (EngineeringPanel.MFPeakSetNewLimit)</summary>
    Private Sub MFPeakLimitSetNewButton_Clicked() Handles _EngineeringPanel.MFPeakSetNewLimit
        ' NewValue-free click; the button is dirtied before the event is raised.
        Dirty(_EngineeringPanel.MFPeakSetNewButton)
        RaiseEvent MFPeakSetNewLimit()
    End Sub
    '''<summary>Handles MFPeakLimitChanged (EngineeringPanel.MFPeakLimitChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFPeakLimitChanged</param>
    Private Sub MFPeakLimitVariables_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFPeakLimitChanged
        ' NewValue is re-raised after the MF peak limit control is dirtied.
        Dirty(_EngineeringPanel.MFPeakLimit)
        RaiseEvent MFPeakLimitChanged(NewValue)
    End Sub
    '''<summary>Handles MFPeakRatioChanged (EngineeringPanel.MFPeakRatioChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFPeakRatioChanged</param>
    Private Sub MFPeakRatio_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.MFPeakRatioChanged
        ' NewValue is re-raised after the MF peak ratio control is dirtied.
        Dirty(_EngineeringPanel.MFPeakRatio)
        RaiseEvent MFPeakRatioChanged(NewValue)
    End Sub
    '''<summary>Handles MFPeakAttackTimeChanged (EngineeringPanel.MFPeakAttackTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFPeakAttackTimeChanged</param>
    Private Sub MFPeakAttackTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFPeakAttackTimeChanged
        ' NewValue is re-raised after the MF peak attack control is dirtied.
        Dirty(_EngineeringPanel.MFPeakAttackTime)
        RaiseEvent MFPeakAttackTimeChanged(NewValue)
    End Sub
    '''<summary>Handles MFPeakReleaseTimeChanged (EngineeringPanel.MFPeakReleaseTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFPeakReleaseTimeChanged</param>
    Private Sub MFPeakReleaseTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFPeakReleaseTimeChanged
        ' NewValue is re-raised after the MF peak release control is dirtied.
        Dirty(_EngineeringPanel.MFPeakReleaseTime)
        RaiseEvent MFPeakReleaseTimeChanged(NewValue)
    End Sub

    'Peak Limiter Panels
    Public Event MFPeakSoftKneeChanged As MFPeakSoftKneeChangedEventHandler
    ''' <summary>
    ''' NewValue is re-raised after the MF peak soft-knee control is dirtied.
    ''' </summary>
    Private Sub MFPeakSoftKnee_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFPeakSoftKneeChanged
        Dirty(_EngineeringPanel.MFPeakSoftKnee)
        RaiseEvent MFPeakSoftKneeChanged(NewValue)
    End Sub

    Public Event MFLimiterHighPassTypeChanged As MFLimiterHighPassTypeChangedEventHandler
    ''' <summary>
    ''' The engineering panel's MF high-pass is re-raised under the MFLimiterHighPass... names,
    ''' apart from the crossover MFHighPass... events declared earlier.
    ''' </summary>
    Private Sub MFHighPass_TypeChanged(ByVal NewType As String) Handles _EngineeringPanel.MFHighPassTypeChanged
        Dirty(_EngineeringPanel.MFHighPassType)
        RaiseEvent MFLimiterHighPassTypeChanged(NewType)
    End Sub

    Public Event MFLimiterHighPassSlopeChanged As MFLimiterHighPassSlopeChangedEventHandler
    ''' <summary>
    ''' NewSlope is re-raised as MFLimiterHighPassSlopeChanged.
    ''' </summary>
    Private Sub MFHighPass_SlopeChanged(ByVal NewSlope As Integer) Handles _EngineeringPanel.MFHighPassSlopeChanged
        Dirty(_EngineeringPanel.MFHighPassSlope)
        RaiseEvent MFLimiterHighPassSlopeChanged(NewSlope)
    End Sub

    Public Event MFLimiterHighPassFrequencyChanged As MFLimiterHighPassFrequencyChangedEventHandler
    ''' <summary>
    ''' NewFreq is re-raised as MFLimiterHighPassFrequencyChanged.
    ''' </summary>
    Private Sub MFHighPass_FreqChanged(ByVal NewFreq As Integer) Handles _EngineeringPanel.MFHighPassFrequencyChanged
        Dirty(_EngineeringPanel.MFHighPassFreq)
        RaiseEvent MFLimiterHighPassFrequencyChanged(NewFreq)
    End Sub

    Public Event MFLimiterHighPassBypassClicked As MFLimiterHighPassBypassClickedEventHandler
    ''' <summary>
    ''' NewBypass is re-raised as MFLimiterHighPassBypassClicked after Dirty.
    ''' </summary>
    Private Sub MFHighPass_BypassChanged(ByVal NewBypass As Boolean) Handles _EngineeringPanel.MFHighPassBypassClicked
        Dirty(_EngineeringPanel.MFHighPassBypass)
        RaiseEvent MFLimiterHighPassBypassClicked(NewBypass)
    End Sub

    Public Event HFExcursionBandwidthChanged As HFExcursionBandwidthChangedEventHandler
    ''' <summary>
    ''' The HF engineering handlers follow, with excursion, thermal and peak groups like LF and MF.
    ''' </summary>
    Private Sub HFExcursionBandwidth_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFExcursionBandwidthChanged
        Dirty(_EngineeringPanel.HFExcursionBandwidth)
        RaiseEvent HFExcursionBandwidthChanged(NewValue)
    End Sub

    Public Event HFExcursionFrequencyChanged As HFExcursionFrequencyChangedEventHandler
    ''' <summary>
    ''' NewValue is re-raised after the HF excursion frequency control is dirtied.
    ''' </summary>
    Private Sub HFExcursionFrequency_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.HFExcursionFrequencyChanged
        Dirty(_EngineeringPanel.HFExcursionFrequency)
        RaiseEvent HFExcursionFrequencyChanged(NewValue)
    End Sub


    Public Event HFExcursionGainChanged As HFExcursionGainChangedEventHandler
    ''' <summary>
    ''' NewValue is re-raised after the HF excursion gain control is dirtied.
    ''' </summary>
    Private Sub HFExcursionGain_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFExcursionGainChanged
        Dirty(_EngineeringPanel.HFExcursionGain)
        RaiseEvent HFExcursionGainChanged(NewValue)
    End Sub

    Public Event HFThermalBypassChanged As HFThermalBypassChangedEventHandler
    ''' <summary>
    ''' No Dirty call, as with the other thermal bypasses.
    ''' </summary>
    Private Sub HFThermalBypass_Changed(ByVal Bypass As Boolean) Handles _EngineeringPanel.HFThermalBypassClicked
        RaiseEvent HFThermalBypassChanged(Bypass)
    End Sub

    Public Event HFThermalSetNewLimit As HFThermalSetNewLimitEventHandler
    Private Sub HFThermalLimitSetNewButton_Clicked() Handles _EngineeringPanel.HFThermalSetNewLimit
        ' The button is dirtied and the argument-free event raised.
        Dirty(_EngineeringPanel.HFThermalSetNewButton)
        RaiseEvent HFThermalSetNewLimit()
    End Sub

    Public Event HFThermalLimitChanged As HFThermalLimitChangedEventHandler
    Private Sub HFThermalLimitVariables_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFThermalLimitChanged
        ' NewValue is re-raised after the HF thermal limit control is dirtied.
        Dirty(_EngineeringPanel.HFThermalLimit)
        RaiseEvent HFThermalLimitChanged(NewValue)
    End Sub

    Public Event HFThermalRatioChanged As HFThermalRatioChangedEventHandler
    Private Sub HFThermalRatio_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.HFThermalRatioChanged
        ' NewValue is re-raised after the HF thermal ratio control is dirtied.
        Dirty(_EngineeringPanel.HFThermalRatio)
        RaiseEvent HFThermalRatioChanged(NewValue)
    End Sub

    Public Event HFThermalAttackTimeChanged As HFThermalAttackTimeChangedEventHandler
    Private Sub HFThermalAttackTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFThermalAttackTimeChanged
        ' NewValue is re-raised after the HF thermal attack control is dirtied.
        Dirty(_EngineeringPanel.HFThermalAttackTime)
        RaiseEvent HFThermalAttackTimeChanged(NewValue)
    End Sub

    Public Event HFThermalReleaseTimeChanged As HFThermalReleaseTimeChangedEventHandler
    Private Sub HFThermalReleaseTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFThermalReleaseTimeChanged
        ' NewValue is re-raised after the HF thermal release control is dirtied.
        Dirty(_EngineeringPanel.HFThermalReleaseTime)
        RaiseEvent HFThermalReleaseTimeChanged(NewValue)
    End Sub

    Public Event HFThermalSoftKneeChanged As HFThermalSoftKneeChangedEventHandler
    Private Sub HFThermalSoftKnee_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFThermalSoftKneeChanged
        ' NewValue is re-raised after the HF thermal soft-knee control is dirtied.
        Dirty(_EngineeringPanel.HFThermalSoftKnee)
        RaiseEvent HFThermalSoftKneeChanged(NewValue)
    End Sub

    'Peak Limiter Panels
    Public Event HFPeakBypassChanged As HFPeakBypassChangedEventHandler
    ''' <summary>
    ''' No Dirty call for the HF peak bypass.
    ''' </summary>
    Private Sub HFPeakBypass_Changed(ByVal Bypass As Boolean) Handles _EngineeringPanel.HFPeakBypassClicked
        RaiseEvent HFPeakBypassChanged(Bypass)
    End Sub

    Public Event HFPeakSetNewLimit As HFPeakSetNewLimitEventHandler
    Private Sub HFPeakLimitSetNewButton_Clicked() Handles _EngineeringPanel.HFPeakSetNewLimit
        ' The button is dirtied and the argument-free event raised.
        Dirty(_EngineeringPanel.HFPeakSetNewButton)
        RaiseEvent HFPeakSetNewLimit()
    End Sub

    Public Event HFPeakLimitChanged As HFPeakLimitChangedEventHandler
    Private Sub HFPeakLimitVariables_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFPeakLimitChanged
        ' NewValue is re-raised after the HF peak limit control is dirtied.
        Dirty(_EngineeringPanel.HFPeakLimit)
        RaiseEvent HFPeakLimitChanged(NewValue)
    End Sub

    Public Event HFPeakRatioChanged As HFPeakRatioChangedEventHandler
    Private Sub HFPeakRatio_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.HFPeakRatioChanged
        ' NewValue is re-raised after the HF peak ratio control is dirtied.
        Dirty(_EngineeringPanel.HFPeakRatio)
        RaiseEvent HFPeakRatioChanged(NewValue)
    End Sub

    Public Event HFPeakAttackTimeChanged As HFPeakAttackTimeChangedEventHandler
    Private Sub HFPeakAttackTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFPeakAttackTimeChanged
        ' NewValue is re-raised after the HF peak attack control is dirtied.
        Dirty(_EngineeringPanel.HFPeakAttackTime)
        RaiseEvent HFPeakAttackTimeChanged(NewValue)
    End Sub

    Public Event HFPeakReleaseTimeChanged As HFPeakReleaseTimeChangedEventHandler
    Private Sub HFPeakReleaseTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFPeakReleaseTimeChanged
        ' NewValue is re-raised after the HF peak release control is dirtied.
        Dirty(_EngineeringPanel.HFPeakReleaseTime)
        RaiseEvent HFPeakReleaseTimeChanged(NewValue)
    End Sub

    Public Event HFPeakSoftKneeChanged As HFPeakSoftKneeChangedEventHandler
    Private Sub HFPeakSoftKnee_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.HFPeakSoftKneeChanged
        ' NewValue is re-raised after the HF peak soft-knee control is dirtied.
        Dirty(_EngineeringPanel.HFPeakSoftKnee)
        RaiseEvent HFPeakSoftKneeChanged(NewValue)
    End Sub

    Public Event PullBinButtonClick As PullBinButtonClickEventHandler
    ''' <summary>
    ''' Forwarded without Dirty, so it does not enable saving or log.
    ''' </summary>
    Private Sub PullBinButton_Click() Handles _EngineeringPanel.PullBinButtonClick
        RaiseEvent PullBinButtonClick()
    End Sub

    Public Event saveToDSPButtonClick As saveToDSPButtonClickEventHandler
    ''' <summary>
    ''' Disables itself at once; Dirty enables it again on the next recorded change. The test tone
    ''' button is shown off here, but only its image changes and no TestToneClick event is raised.
    ''' </summary>
    Private Sub saveToDSPButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles saveToDSPButton.Click
        saveToDSPButton.Enabled = False
        TestTone.BackgroundImage = My.Resources.wink_audio_off
        RaiseEvent saveToDSPButtonClick(sender, e)
    End Sub

    Public Event SizeButtonClick As SizeButtonClickEventHandler
    ''' <summary>
    ''' The event is raised before disposal, so SizeButtonClick handlers still see the child panels
    ''' alive. Only the connect, control, supervise, crossover and engineering panels are disposed
    ''' here; _IconyxPanel and _SupervisePanelIC are not in this list.
    ''' </summary>
    Private Sub SizeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeButton.Click
        RaiseEvent SizeButtonClick(sender, e)

        If Not Object.Equals(_ConnectPanel, Nothing) Then _ConnectPanel.Dispose()
        If Not Object.Equals(_ControlPanel, Nothing) Then _ControlPanel.Dispose()
        If Not Object.Equals(_SupervisePanel, Nothing) Then _SupervisePanel.Dispose()
        If Not Object.Equals(_CrossoverPanel, Nothing) Then _CrossoverPanel.Dispose()
        If Not Object.Equals(_EngineeringPanel, Nothing) Then _EngineeringPanel.Dispose()
    End Sub

    Friend Sub FreeAttributes()
    End Sub
    Friend Sub FreeMainInput()

    End Sub
    Friend Sub FreePriorityInput()

    End Sub

#Region " Drag-and-Drop Events and Methods "
    ''' <summary>
    ''' These declarations reuse the names of the inherited Control mouse events and shadow them.
    ''' Subscribers to this class's MouseDown, MouseUp and MouseMove get only NameLabel's mouse
    ''' activity, with NameLabel as sender.
    ''' </summary>
    Public Event MouseDown As MouseDownEventHandler
    Private Sub Back_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NameLabel.MouseDown
        RaiseEvent MouseDown(sender, e)
    End Sub

    Public Event MouseUp As MouseUpEventHandler
    Private Sub Back_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NameLabel.MouseUp
        RaiseEvent MouseUp(sender, e)
    End Sub

    Public Event MouseMove As MouseMoveEventHandler
    Private Sub Back_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NameLabel.MouseMove
        RaiseEvent MouseMove(sender, e)
    End Sub
#End Region

#Region " Dirty Methods and Helpers "
    ''' <summary>
    ''' Colours a numeric box red on any key except Enter, and black on Enter. Red marks uncommitted
    ''' text, which NumericUpDown_LoseFocus checks. Leaving Enter unhandled lets the NumericUpDown
    ''' parse the typed text into Value while it still has focus.
    ''' </summary>
    Private Sub NumericUpDown_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TestToneFreqUpDown.KeyPress, TestToneLevelUpDown.KeyPress, GainUpDown.KeyPress
        Dim SendBox As NumericUpDown = CType(sender, NumericUpDown)
        'if return changes color to black, else (i.e.typing) color changes to red
        If e.KeyChar.Equals(Microsoft.VisualBasic.ChrW(Keys.Return)) Then
            SendBox.ForeColor = System.Drawing.Color.Black
            e.Handled = False
        Else
            SendBox.ForeColor = System.Drawing.Color.Red
        End If
    End Sub
    ''' <summary>
    ''' Leaving a box that still has uncommitted text commits or rolls back that text. The text
    ''' turns black first. Text that parses and lies within Minimum..Maximum becomes Value with
    ''' FocusLost set, so the box's ValueChanged handler passes its focus test; anything else is
    ''' replaced by the current Value. For example, GainUpDown at -20 with "-5" typed commits -5,
    ''' while "abc" shows -20 again.
    ''' </summary>
    Private Sub NumericUpDown_LoseFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestToneFreqUpDown.LostFocus, TestToneLevelUpDown.LostFocus, GainUpDown.LostFocus
        ' Only boxes whose text is not black, meaning edited since the last Enter, are processed;
        ' a box left after Enter keeps its value untouched.
        If CType(sender, NumericUpDown).ForeColor <> System.Drawing.Color.Black Then
            CType(sender, NumericUpDown).ForeColor = System.Drawing.Color.Black
            Dim newValue As Double
            If TryParseDouble(CType(sender, NumericUpDown).Text, newValue) Then
                If CType(sender, NumericUpDown).Minimum <= newValue And CType(sender, NumericUpDown).Maximum >= newValue Then
                    FocusLost = True
                    ' Value is assigned from the Text string by implicit conversion. The range
                    ' check above keeps the assignment from raising ArgumentOutOfRangeException.
                    CType(sender, NumericUpDown).Value = CType(sender, NumericUpDown).Text
                Else
                    CType(sender, NumericUpDown).Text = CType(sender, NumericUpDown).Value
                End If
            Else
                CType(sender, NumericUpDown).Text = CType(sender, NumericUpDown).Value
            End If
        End If
    End Sub


    ''' <summary>
    ''' Enter commits the text by clearing it, turning it black and putting it back, so TextChanged
    ''' fires again with black text and the name and location handlers raise their events. The
    ''' clearing step fires TextChanged while the colour is still red after typing, and those
    ''' handlers ignore it.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NameText.KeyPress, LocationText.KeyPress
        Dim SendBox As TextBox = CType(sender, TextBox)

        'if return changes color to black, else (i.e.typing) color changes to red
        If e.KeyChar.Equals(Microsoft.VisualBasic.ChrW(Keys.Return)) Then
            Dim NewText As String = SendBox.Text
            SendBox.Text = ""
            SendBox.ForeColor = System.Drawing.Color.Black
            e.Handled = False
            SendBox.Text = NewText
        Else
            SendBox.ForeColor = System.Drawing.Color.Red
        End If
    End Sub
    ''' <summary>
    ''' Leaving the box is treated like pressing Enter. FocusLost is set so the TextChanged handlers
    ''' accept the change although the box no longer has focus.
    ''' </summary>
    Private Sub TextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NameText.LostFocus, LocationText.LostFocus
        Dim args As New System.Windows.Forms.KeyPressEventArgs(Microsoft.VisualBasic.ChrW(Keys.Return))
        FocusLost = True
        TextBox_KeyPress(sender, args)
    End Sub

    Public Event ObjectDirty As ObjectDirtyEventHandler
    ''' <summary>
    ''' Records a user change. FocusLost is cleared first, and the method then acts only when the
    ''' control has focus or is a Panel, so values set by code during syncing are not recorded. When
    ''' it acts, it enables saveToDSPButton, calls SetDirty, builds a readable name and value for
    ''' the control type, logs them through SetLog and raises ObjectDirty. whatChanged must be a
    ''' Control: the cast throws InvalidCastException for other objects and NullReferenceException
    ''' for Nothing.
    ''' </summary>
    Private Sub Dirty(ByVal whatChanged As Object)
        FocusLost = False
        If CType(whatChanged, Control).Focused Or TypeOf (whatChanged) Is Panel Then 'Only act if you clicked and object or one value in a panel of values.
            saveToDSPButton.Enabled = True
            Call SetDirty()

            ' Both strings start empty. A control type with no branch below, such as a CheckBox,
            ' leaves them empty, so SetLog writes nothing while saving is still enabled and
            ' ObjectDirty is still raised.
            Dim changed As String = ""
            Dim value As String = ""
            If TypeOf (whatChanged) Is NumericUpDown Then
                Dim castChanged As NumericUpDown = CType(whatChanged, NumericUpDown)
                changed = ProperName(castChanged.Name)
                ' NumericUpDown values are logged through Decimal.ToString, so they are formatted
                ' for the current culture.
                value = castChanged.Value.ToString
            ElseIf TypeOf (whatChanged) Is TextBox Then
                Dim castChanged As TextBox = CType(whatChanged, TextBox)
                changed = ProperName(castChanged.Name)
                value = castChanged.Text
            ElseIf TypeOf (whatChanged) Is TrackBar Then
                Dim castChanged As TrackBar = CType(whatChanged, TrackBar)
                changed = ProperName(castChanged.Name)
                ' TrackBar.Value is an Integer converted implicitly to a String.
                value = castChanged.Value()
            ElseIf TypeOf (whatChanged) Is DomainUpDown Then
                Dim castChanged As DomainUpDown = CType(whatChanged, DomainUpDown)
                changed = ProperName(castChanged.Name)
                ' SelectedItem must not be Nothing here, or ToString throws
                ' NullReferenceException.
                value = castChanged.SelectedItem.ToString
            ElseIf TypeOf (whatChanged) Is Panel Then
                Dim castChanged As Panel = CType(whatChanged, Panel)
                changed = ProperName(castChanged.Name)

                'IO Panels
                If changed.Contains("main") And Not _ConnectPanel Is Nothing Then
                    Select Case True
                        Case _ConnectPanel.RadioMainCalrilix1.Checked
                            value = "CalriLix 1"
                        Case _ConnectPanel.RadioMainCalrilix2.Checked
                            value = "CalriLix 2"
                        Case _ConnectPanel.RadioMainAnalog1.Checked
                            value = "Analog 1"
                        Case _ConnectPanel.RadioMainAnalog2.Checked
                            value = "Analog 2"
                        Case _ConnectPanel.RadioMainAES1.Checked
                            value = "AES 1"
                        Case _ConnectPanel.RadioMainAES2.Checked
                            value = "AES 2"
                    End Select
                ElseIf changed.Contains("priority") And Not _ConnectPanel Is Nothing Then
                    Select Case True
                        Case _ConnectPanel.RadioPriorityCalrilix1.Checked
                            value = "CalriLix 1"
                        Case _ConnectPanel.RadioPriorityCalrilix2.Checked
                            value = "CalriLix 2"
                        Case _ConnectPanel.RadioPriorityAnalog1.Checked
                            value = "Analog 1"
                        Case _ConnectPanel.RadioPriorityAnalog2.Checked
                            value = "Analog 2"
                        Case _ConnectPanel.RadioPriorityAES1.Checked
                            value = "AES 1"
                        Case _ConnectPanel.RadioPriorityAES2.Checked
                            value = "AES 2"
                    End Select

                Else
                    value = "a new input"

                End If
            ElseIf TypeOf (whatChanged) Is Button Then
                Dim castChanged As Button = CType(whatChanged, Button)
                'Engineering Panels
                If castChanged.Name.Contains("EQBypass") Then
                    changed = ProperName(castChanged.Name)
                    value = CType(BitMapEquals(castChanged.BackgroundImage, My.Resources.eq_off), Boolean).ToString
                End If
            End If
            ' SetLog skips the line when either string is empty, so only the cases that filled
            ' both are logged.
            SetLog(changed, value)
            RaiseEvent ObjectDirty()
        End If
    End Sub
#End Region

#Region "Enums, constants and variables"

    ''' <summary>
    ''' Display type of deviced being operated on
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum DisplayStyle
        ''' <summary>
        ''' Amp starts at 1, so Group is 2 and ICArray is 3. The enum's default value 0 has no name,
        ''' and a DisplayStyle left at its default matches none of Style's cases.
        ''' </summary>
        Amp = 1

        ''' <summary>
        ''' Group device is Group
        ''' </summary>
        Group

        ''' <summary>
        ''' Group device is IC Array
        ''' </summary>
        ICArray
    End Enum

#End Region

#Region "Event and Event Handler Delarations"

    ''' <summary>
    ''' Delegate types for this class's public events, one signature per event. The events declared
    ''' later with an inline parameter list, such as InputCheck_Changed, do not use them.
    ''' </summary>
    Public Delegate Sub AESEBUModeChangedEventHandler()
    Public Delegate Sub AboutMeEnterEventHandler()
    Public Delegate Sub AboutMeLeaveEventHandler()
    Public Delegate Sub AllPass_FreqChangedEventHandler(ByVal APnum As Integer, ByVal newFreq As Integer)
    Public Delegate Sub AllPass_QChangedEventHandler(ByVal APnum As Integer, ByVal newQ As Double)
    Public Delegate Sub AllPass_TotalChangedEventHandler(ByVal TotalAPs As Integer)
    Public Delegate Sub AttackUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub BeamButton_ClickedEventHandler()
    Public Delegate Sub BndwPEQValueChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub BypassAllFiltersButtonClickEventHandler(ByVal BypassAllOn As Boolean)
    Public Delegate Sub BypassCompressorButtonClickEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub CNOut1ChangedEventHandler(ByVal NewOutput As Integer)
    Public Delegate Sub CNOut2ChangedEventHandler(ByVal NewOutput As Integer)
    Public Delegate Sub CNRxBundleChangedEventHandler(ByVal RxNum As Integer, ByVal NewBundle As Integer)
    Public Delegate Sub CNTxBRChangedEventHandler(ByVal TxNum As Integer, ByVal ChNum As Integer, ByVal NewBR As RCData.IBundles.BitResolution)
    Public Delegate Sub CNTxBundleChangedEventHandler(ByVal TxNum As Integer, ByVal NewBundle As Integer)
    Public Delegate Sub DelayUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub DeleteAllPresetsButton_ClickedEventHandler()
    Public Delegate Sub DeletePresetButton_ClickedEventHandler()
    Public Delegate Sub DipsChangedEventHandler()
    Public Delegate Sub DuckerAttack_ChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub DuckerHold_ChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub DuckerOnOffCheck_ChangedEventHandler(ByVal DuckerOn As Boolean)
    Public Delegate Sub DuckerRelease_ChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub DuckerThreshold_ChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub EQBypassClickEventHandler(ByVal EQnum As Integer, ByVal BypassOn As Boolean)
    Public Delegate Sub ExportPresetsToFileClickedEventHandler()
    Public Delegate Sub FreqPEQValueChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Integer)
    Public Delegate Sub GainPEQValueChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub GainSliderValueChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub GainUpDownValueChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub HFDelayChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFEQBandwidthChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub HFEQFrequencyChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Integer)
    Public Delegate Sub HFEQGainChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub HFExcursionBandwidthChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFExcursionFrequencyChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HFExcursionGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFGainInvertEventHandler(ByVal Inverted As Boolean)
    Public Delegate Sub HFHighPassBypassClickedEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub HFHighPassFreqChangedEventHandler(ByVal NewFreq As Integer)
    Public Delegate Sub HFHighPassSlopeChangedEventHandler(ByVal NewSlope As Integer)
    Public Delegate Sub HFHighPassTypeChangedEventHandler(ByVal NewType As String)

#Region "Control Panel"
    Public Event BeamButton_Clicked As BeamButton_ClickedEventHandler
    ''' <summary>
    ''' One handler serves the beam button of three child panels. Only the panel built for the
    ''' selected tab exists to raise it.
    ''' </summary>
    Private Sub ControlPanel_BeamButtonClicked() Handles _ControlPanel.BeamButton_Clicked, _ConnectPanel.BeamButton_Clicked, _IconyxPanel.BeamButton_Clicked
        RaiseEvent BeamButton_Clicked()
    End Sub

    Public Event RefreshPresetTableButton_Clicked As RefreshPresetTableButton_ClickedEventHandler
    ''' <summary>
    ''' Forwarded from the panel built for TabControlIC; it is raised only while that tab is
    ''' selected, because the panel exists only then.
    ''' </summary>
    Private Sub IconyxPanel_RefreshPresetTableButtonClicked() Handles _IconyxPanel.RefreshPresetTableButton_Clicked
        RaiseEvent RefreshPresetTableButton_Clicked()
    End Sub

    Public Event DeletePresetButton_Clicked As DeletePresetButton_ClickedEventHandler
    ''' <summary>
    ''' Forwarded without Dirty, like the other preset table actions.
    ''' </summary>
    Private Sub IconyxPanel_DeletePresetButtonClicked() Handles _IconyxPanel.DeletePresetButton_Clicked
        RaiseEvent DeletePresetButton_Clicked()
    End Sub

    Public Event DeleteAllPresetsButton_Clicked As DeleteAllPresetsButton_ClickedEventHandler
    ''' <summary>
    ''' Forwarded from the delete-all click of the panel built for TabControlIC.
    ''' </summary>
    Private Sub IconyxPanel_DeleteAllPresetsButtonClicked() Handles _IconyxPanel.DeleteAllPresetsButtonClicked
        RaiseEvent DeleteAllPresetsButton_Clicked()
    End Sub

    Public Event ResetButtonButton_Clicked As ResetButtonButton_ClickedEventHandler
    ''' <summary>
    ''' Forwarded from the reset click of the panel built for TabControlIC.
    ''' </summary>
    Private Sub IconyxPanel_ResetButtonButtonClicked() Handles _IconyxPanel.ResetButtonButtonClicked
        RaiseEvent ResetButtonButton_Clicked()
    End Sub

    Public Event LoadPresetButton_Clicked As LoadPresetButton_ClickedEventHandler
    ''' <summary>
    ''' Shared by three child panels; whichever is live for the selected tab raises it.
    ''' </summary>
    Private Sub ControlPanel_LoadPresetButtonClicked() Handles _ControlPanel.LoadPresetButton_Clicked, _ConnectPanel.LoadPresetButton_Clicked, _IconyxPanel.LoadPresetButton_Clicked
        RaiseEvent LoadPresetButton_Clicked()
    End Sub

    Public Event SavePresetButton_Clicked As SavePresetButton_ClickedEventHandler
    ''' <summary>
    ''' Saving a preset from either panel also shows the test tone button off. Only the image
    ''' changes, and no TestToneClick is raised.
    ''' </summary>
    Private Sub ControlPanel_SavePresetButtonClicked() Handles _ControlPanel.SavePresetButton_Clicked, _IconyxPanel.SaveDSPPresetButtonClicked

        TestTone.BackgroundImage = My.Resources.wink_audio_off
        RaiseEvent SavePresetButton_Clicked()
    End Sub

    Public Event LockButtonsButton_Clicked As LockButtonsButton_ClickedEventHandler
    ''' <summary>
    ''' LockButtons is passed through unchanged from either panel.
    ''' </summary>
    Private Sub ControlPanel_LockButtonsButtonClicked(ByVal LockButtons As Boolean) Handles _ControlPanel.LockButtonsButton_Clicked, _IconyxPanel.LockButtonsButton_Clicked
        RaiseEvent LockButtonsButton_Clicked(LockButtons)
    End Sub

    Public Event SevenSegButton_Clicked As SevenSegButton_ClickedEventHandler
    ''' <summary>
    ''' SevenSegOn is passed through unchanged from either panel.
    ''' </summary>
    Private Sub ControlPanel_SevenSegButtonClicked(ByVal SevenSegOn As Boolean) Handles _ControlPanel.SevenSegButton_Clicked, _IconyxPanel.SevenSegButton_Clicked
        RaiseEvent SevenSegButton_Clicked(SevenSegOn)
    End Sub
#End Region 'Control Panel

#Region "Supervise Panel"
    Public Event DipsChanged As DipsChangedEventHandler
    ''' <summary>
    ''' Argument-free notification from the panel on TabSuperviseIC.
    ''' </summary>
    Private Sub SupervisePanelIC_DipsChanged() Handles _SupervisePanelIC.DipsChanged
        RaiseEvent DipsChanged()
    End Sub

    Private Sub BigAmpPanel_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
    End Sub

    ''' <summary>
    ''' SetStyle affects only this control's own painting; child controls keep their own styles.
    ''' </summary>
    Private Sub BigAmpPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Double buffer the big panel to try to fix repaint weirdness
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Public Event MainTabs_IndexChanged As MainTabs_IndexChangedEventHandler
    ''' <summary>
    ''' TabIndexChanged is the Control event for a change to MainTabs' TabIndex, its place in
    ''' keyboard tab order, not for picking another page. Page changes arrive in MainTabs_Selected.
    ''' </summary>
    Private Sub MainTabs_TabIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainTabs.TabIndexChanged
        RaiseEvent MainTabs_IndexChanged()
    End Sub

    ''' <summary>
    ''' Runs the page-selection logic for the page already selected, for example to build its child
    ''' panel when no Selected event has fired. MainTabs_Selected ignores the Nothing arguments.
    ''' </summary>
    Friend Sub TriggerTabSelect()
        MainTabs_Selected(Nothing, Nothing)
    End Sub

    Public Event MainTabs_TabSelected As MainTabs_TabSelectedEventHandler

    ''' <summary>
    ''' Tears down every child panel, builds the one for the selected page inside that page, and
    ''' brings it into CurrentMode. Only the IO, Filters, ControlIC and About panels get a mode
    ''' call; the SuperviseIC, crossover and engineering panels are created without one, and a page
    ''' with no case builds nothing. MainTabs_TabSelected is raised after the new panel exists.
    ''' </summary>
    Private Sub MainTabs_Selected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles MainTabs.Selected

        ' Dispose does not set the fields to Nothing. Until a field is reassigned below, it keeps
        ' pointing at a disposed panel.
        If Not Object.Equals(_ConnectPanel, Nothing) Then _ConnectPanel.Dispose()
        If Not Object.Equals(_ControlPanel, Nothing) Then _ControlPanel.Dispose()
        If Not Object.Equals(_IconyxPanel, Nothing) Then _IconyxPanel.Dispose()
        If Not Object.Equals(_SupervisePanel, Nothing) Then _SupervisePanel.Dispose()
        If Not Object.Equals(_SupervisePanelIC, Nothing) Then _SupervisePanelIC.Dispose()
        If Not Object.Equals(_CrossoverPanel, Nothing) Then _CrossoverPanel.Dispose()
        If Not Object.Equals(_EngineeringPanel, Nothing) Then _EngineeringPanel.Dispose()

        Select Case True
            Case (MainTabs.SelectedTab Is TabIO)
                _ConnectPanel = New ConnectPanel(TabIO)
                Select Case CurrentMode
                    Case OperatingMode.DesignerMode : _ConnectPanel.SetDesignerMode()
                    Case OperatingMode.OperatorMode : _ConnectPanel.SetOperatorMode()
                    Case OperatingMode.SupervisorMode : _ConnectPanel.SetSupervisorMode()
                End Select

            Case (MainTabs.SelectedTab Is TabFilters)
                _ControlPanel = New ControlPanel(TabFilters)
                Select Case CurrentMode
                    Case OperatingMode.DesignerMode : _ControlPanel.SetDesignerMode()
                    Case OperatingMode.OperatorMode : _ControlPanel.SetOperatorMode()
                    Case OperatingMode.SupervisorMode : _ControlPanel.SetSupervisorMode()
                End Select

            Case (MainTabs.SelectedTab Is TabControlIC)
                _IconyxPanel = New IconyxPanel(TabControlIC)
                Select Case CurrentMode
                    Case OperatingMode.DesignerMode : _IconyxPanel.SetDesignerMode()
                    Case OperatingMode.OperatorMode : _IconyxPanel.SetOperatorMode()
                    Case OperatingMode.SupervisorMode : _IconyxPanel.SetSupervisorMode()
                End Select

            Case (MainTabs.SelectedTab Is TabAbout)
                _SupervisePanel = New SupervisePanel(TabAbout)
                Select Case CurrentMode
                    Case OperatingMode.DesignerMode : _SupervisePanel.SetDesignerMode()
                    Case OperatingMode.OperatorMode : _SupervisePanel.SetOperatorMode()
                    Case OperatingMode.SupervisorMode : _SupervisePanel.SetSupervisorMode()
                End Select

            Case (MainTabs.SelectedTab Is TabSuperviseIC)
                _SupervisePanelIC = New SupervisePanelIC(TabSuperviseIC)

            Case (MainTabs.SelectedTab Is TabXover)
                _CrossoverPanel = New CrossoverPanel(TabXover)

            Case (MainTabs.SelectedTab Is TabEngineering)
                _EngineeringPanel = New EngineeringPanel(TabEngineering)

        End Select


        RaiseEvent MainTabs_TabSelected()
    End Sub

    ''' <summary>
    ''' Pushes one amplifier's state into the panel of the selected page only. The matching field
    ''' must hold the panel that MainTabs_Selected built for this page; before any selection the
    ''' field is Nothing and the call throws NullReferenceException.
    ''' </summary>
    Public Sub SyncPanelToAmp(ByVal amp As RCData.IAmp)
        Select Case True
            Case MainTabs.SelectedTab Is TabIO
                _ConnectPanel.SyncToAmp(amp)

            Case MainTabs.SelectedTab Is TabFilters
                _ControlPanel.SynctoAmp(amp)

            Case MainTabs.SelectedTab Is TabControlIC
                _IconyxPanel.SyncToAmp(amp)

            Case MainTabs.SelectedTab Is TabAbout
                _SupervisePanel.SyncToAmp(amp)

            Case MainTabs.SelectedTab Is TabSuperviseIC
                _SupervisePanelIC.SyncToAmp(amp)

            Case MainTabs.SelectedTab Is TabXover
                _CrossoverPanel.SyncToAmp(amp)

            Case MainTabs.SelectedTab Is TabEngineering
                _EngineeringPanel.SyncToAmp(amp)

        End Select
    End Sub

    ''' <summary>
    ''' Group version. It covers only the IO, Filters, ControlIC and SuperviseIC pages, so with
    ''' About, crossover or engineering selected nothing is synced.
    ''' </summary>
    Public Sub SyncPanelToGroup(ByVal group As RCData.IGroup)
        Select Case True
            Case MainTabs.SelectedTab Is TabIO
                _ConnectPanel.SyncToGroup(group)

            Case MainTabs.SelectedTab Is TabFilters
                _ControlPanel.SyncToGroup(group)

            Case MainTabs.SelectedTab Is TabControlIC
                _IconyxPanel.SyncToGroup(group)

            Case MainTabs.SelectedTab Is TabSuperviseIC
                _SupervisePanelIC.SyncToGroup(group)
        End Select
    End Sub

    Public Event TestIC1Clicked As TestIC1ClickedEventHandler
    ''' <summary>
    ''' The six IC test clicks are forwarded one to one from the panel on TabSuperviseIC, without
    ''' Dirty.
    ''' </summary>
    Private Sub _SupervisePanelIC_TestIC1Clicked() Handles _SupervisePanelIC.TestIC1Clicked
        RaiseEvent TestIC1Clicked()
    End Sub
    Public Event TestIC2Clicked As TestIC2ClickedEventHandler
    ''' <summary>
    ''' Same one-to-one forward for the second IC test button.
    ''' </summary>
    Private Sub _SupervisePanelIC_TestIC2Clicked() Handles _SupervisePanelIC.TestIC2Clicked
        RaiseEvent TestIC2Clicked()
    End Sub
    Public Event TestIC3Clicked As TestIC3ClickedEventHandler
    ''' <summary>
    ''' Same one-to-one forward for the third IC test button.
    ''' </summary>
    Private Sub _SupervisePanelIC_TestIC3Clicked() Handles _SupervisePanelIC.TestIC3Clicked
        RaiseEvent TestIC3Clicked()
    End Sub
    Public Event TestIC4Clicked As TestIC4ClickedEventHandler
    ''' <summary>
    ''' Same one-to-one forward for the fourth IC test button.
    ''' </summary>
    Private Sub _SupervisePanelIC_TestIC4Clicked() Handles _SupervisePanelIC.TestIC4Clicked
        RaiseEvent TestIC4Clicked()
    End Sub
    Public Event TestIC5Clicked As TestIC5ClickedEventHandler
    ''' <summary>
    ''' Same one-to-one forward for the fifth IC test button.
    ''' </summary>
    Private Sub _SupervisePanelIC_TestIC5Clicked() Handles _SupervisePanelIC.TestIC5Clicked
        RaiseEvent TestIC5Clicked()
    End Sub
    Public Event TestIC6Clicked As TestIC6ClickedEventHandler
    ''' <summary>
    ''' Same one-to-one forward for the sixth IC test button.
    ''' </summary>
    Private Sub _SupervisePanelIC_TestIC6Clicked() Handles _SupervisePanelIC.TestIC6Clicked
        RaiseEvent TestIC6Clicked()
    End Sub

    Public Event ToggleLEDButtonClickIC As ToggleLEDButtonClickICEventHandler
    ''' <summary>
    ''' column and LEDOn are passed through unchanged; column is a Byte, so it ranges from 0 to 255.
    ''' </summary>
    Private Sub _SupervisePanelIC_ToggleLEDClicked(ByVal column As Byte, ByVal LEDOn As Boolean) Handles _SupervisePanelIC.ToggleICLEDButtonClick
        RaiseEvent ToggleLEDButtonClickIC(column, LEDOn)
    End Sub

#End Region 'Supervise Panel

    ''' <summary>
    ''' Locks the tabs and each direct child of SidePanel. WinkPanel itself is then enabled while
    ''' each of its own children is disabled. If WinkPanel is a child of SidePanel, this re-enables
    ''' the container after the first loop but keeps its buttons off.
    ''' </summary>
    Public Sub DisableInput()
        Me.MainTabs.Enabled = False
        For Each ctl As Control In SidePanel.Controls
            ctl.Enabled = False
        Next
        WinkPanel.Enabled = True
        For Each ctl As Control In WinkPanel.Controls
            ctl.Enabled = False
        Next
    End Sub

    ''' <summary>
    ''' Enables each direct child of SidePanel and WinkPanel, whatever CurrentMode is. Controls that
    ''' SetOperatorMode or SetSupervisorMode turned off come back on if they are direct children of
    ''' these panels, so the mode may need to be applied again afterwards.
    ''' </summary>
    Public Sub EnableInput()
        Me.MainTabs.Enabled = True
        For Each ctl As Control In SidePanel.Controls
            ctl.Enabled = True
        Next
        For Each ctl As Control In WinkPanel.Controls
            ctl.Enabled = True
        Next
    End Sub
#Region "IconyxPanel"
    Public Event SaveSteeringPresetButtonClicked As SaveSteeringPresetButtonClickedEventHandler
    ''' <summary>
    ''' Forwarded from the panel built for TabControlIC, without Dirty.
    ''' </summary>
    Private Sub _IconyxPanel_SaveSteeringPresetButtonClicked() Handles _IconyxPanel.SaveSteeringPresetButtonClicked
        RaiseEvent SaveSteeringPresetButtonClicked()
    End Sub

    Public Event ImportPresetsFromFileClicked As ImportPresetsFromFileClickedEventHandler
    ''' <summary>
    ''' Import and export requests are forwarded without arguments; the panel passes no file name.
    ''' </summary>
    Private Sub _IconyxPanel_ImportPresetsFromFileButton_Clicked() Handles _IconyxPanel.ImportPresetsFromFileButton_Clicked
        RaiseEvent ImportPresetsFromFileClicked()
    End Sub

    Public Event ExportPresetsToFileClicked As ExportPresetsToFileClickedEventHandler
    ''' <summary>
    ''' Export request, forwarded the same way as import.
    ''' </summary>
    Private Sub _IconyxPanel_ExportPresetsToFileButton_Clicked() Handles _IconyxPanel.ExportPresetsToFileButton_Clicked
        RaiseEvent ExportPresetsToFileClicked()
    End Sub

    Public Event PresetDescriptionChanged As PresetDescriptionChangedEventHandler
    ''' <summary>
    ''' PresetNum is a Byte and the description a String, both passed through unchanged without
    ''' Dirty.
    ''' </summary>
    Private Sub _IconyxPanel_PresetDescriptionChanged(ByVal PresetNum As Byte, ByVal newDescription As String) Handles _IconyxPanel.PresetDescriptionChanged
        RaiseEvent PresetDescriptionChanged(PresetNum, newDescription)
    End Sub

#End Region

    Public Event SaveButtonEnabled As SaveButtonEnabledEventHandler
    ''' <summary>
    ''' Raised only when the button becomes enabled while visible. In Operator and Supervisor mode
    ''' the button is hidden, so Dirty enabling it raises nothing.
    ''' </summary>
    Private Sub saveToDSPButton_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles saveToDSPButton.EnabledChanged
        If Me.saveToDSPButton.Enabled And saveToDSPButton.Visible Then
            RaiseEvent SaveButtonEnabled()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' More delegate types for the public events, in alphabetical order.
    ''' </summary>
    Public Delegate Sub HFPeakAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFPeakBypassChangedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub HFPeakLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFPeakRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HFPeakReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFPeakSetNewLimitEventHandler()
    Public Delegate Sub HFPeakSoftKneeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFThermalAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFThermalBypassChangedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub HFThermalLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFThermalRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HFThermalReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFThermalSetNewLimitEventHandler()
    Public Delegate Sub HFThermalSoftKneeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HighPassBypassClickEventHandler(ByVal Bypassed As Boolean)
    Public Delegate Sub HighPassFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HighPassSlopeChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HighPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub HighShelfBypassClickEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub HighShelfFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HighShelfGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub IOPageEnterEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub IOPageLeaveEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub ImportPresetsFromFileClickedEventHandler()
    Public Delegate Sub InputGainInvertEventHandler(ByVal InvertOn As Boolean)
    Public Delegate Sub LFDelayChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFEQBandwidthChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub LFEQFrequencyChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Integer)
    Public Delegate Sub LFEQGainChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub LFExcursionBandwidthChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFExcursionFrequencyChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LFExcursionGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFGainInvertEventHandler(ByVal Inverted As Boolean)
    Public Delegate Sub LFHighPassBypassClickedEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub LFHighPassFreqChangedEventHandler(ByVal NewFreq As Integer)
    Public Delegate Sub LFHighPassSlopeChangedEventHandler(ByVal NewSlope As Integer)
    Public Delegate Sub LFHighPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub LFLimiterLowPassBypassClickedEventHandler(ByVal NewBypass As Boolean)
    Public Delegate Sub LFLimiterLowPassFrequencyChangedEventHandler(ByVal NewFreq As Integer)
    Public Delegate Sub LFLimiterLowPassSlopeChangedEventHandler(ByVal NewSlope As Integer)
    Public Delegate Sub LFLimiterLowPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub LFLowPassBypassClickedEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub LFLowPassFreqChangedEventHandler(ByVal NewFreq As Integer)
    Public Delegate Sub LFLowPassSlopeChangedEventHandler(ByVal NewSlope As Integer)
    Public Delegate Sub LFLowPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub LFPeakAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFPeakBypassChangedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub LFPeakLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFPeakRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LFPeakReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFPeakSetNewLimitEventHandler()
    Public Delegate Sub LFPeakSoftKneeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFThermalAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFThermalBypassChangedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub LFThermalLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFThermalRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LFThermalReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFThermalSetNewLimitEventHandler()
    Public Delegate Sub LFThermalSoftKneeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LoadPresetButton_ClickedEventHandler()
    Public Delegate Sub LocationTextTextChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub LockButtonsButton_ClickedEventHandler(ByVal LockButtons As Boolean)
    Public Delegate Sub LowPassBypassClickEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub LowPassFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LowPassSlopeChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LowPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub LowShelfBypassClickEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub LowShelfFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LowShelfGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFDelayChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFEQBandwidthChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub MFEQFrequencyChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Integer)
    Public Delegate Sub MFEQGainChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub MFExcursionBandwidthChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFExcursionFrequencyChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub MFExcursionGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFGainInvertEventHandler(ByVal Inverted As Boolean)
    Public Delegate Sub MFHighPassBypassClickedEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub MFHighPassFreqChangedEventHandler(ByVal NewFreq As Integer)
    Public Delegate Sub MFHighPassSlopeChangedEventHandler(ByVal NewSlope As Integer)
    Public Delegate Sub MFHighPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub MFLimiterHighPassBypassClickedEventHandler(ByVal NewBypass As Boolean)
    Public Delegate Sub MFLimiterHighPassFrequencyChangedEventHandler(ByVal NewFreq As Integer)
    Public Delegate Sub MFLimiterHighPassSlopeChangedEventHandler(ByVal NewSlope As Integer)
    Public Delegate Sub MFLimiterHighPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub MFLowPassBypassClickedEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub MFLowPassFreqChangedEventHandler(ByVal NewFreq As Integer)
    Public Delegate Sub MFLowPassSlopeChangedEventHandler(ByVal NewSlope As Integer)
    Public Delegate Sub MFLowPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub MFPeakAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFPeakBypassChangedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub MFPeakLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFPeakRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub MFPeakReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFPeakSetNewLimitEventHandler()
    Public Delegate Sub MFPeakSoftKneeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFThermalAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFThermalBypassChangedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub MFThermalLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFThermalRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub MFThermalReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MFThermalSetNewLimitEventHandler()
    Public Delegate Sub MFThermalSoftKneeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MainInputChangedEventHandler(ByVal NewInput As Integer)
    Public Delegate Sub MainTabs_IndexChangedEventHandler()
    Public Delegate Sub MainTabs_TabSelectedEventHandler()
    Public Delegate Sub MakeUpGainUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MeterTypeSwitchedEventHandler(ByVal VoltsOn As Boolean)
    Public Delegate Sub MouseDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseMoveEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseUpEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub Mute1ButtonClickEventHandler(ByVal Mute1On As Boolean)
    Public Delegate Sub Mute2ButtonClickEventHandler(ByVal Mute2On As Boolean)
    Public Delegate Sub Mute3ButtonClickEventHandler(ByVal Mute3On As Boolean)
    Public Delegate Sub MuteallButtonClickEventHandler(ByVal MuteAllOn As Boolean)
    Public Delegate Sub NameTextTextChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub NewCNIOConnectionRxEventHandler(ByVal InNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer)
    Public Delegate Sub NewCNIOConnectionTxEventHandler(ByVal OutNum As Integer, ByVal TxNum As Integer, ByVal ChNum As Integer)
    Public Delegate Sub ObjectDirtyEventHandler()

    ''' <summary>
    ''' Private mode values used by CurrentMode. DesignerMode is 0, so an uninitialised
    ''' OperatingMode means designer mode.
    ''' </summary>
    Private Enum OperatingMode As Integer
        DesignerMode = 0
        OperatorMode = 1
        SupervisorMode = 2
    End Enum

    Public Delegate Sub PadButtonClickEventHandler(ByVal PadOn As Boolean)
    Public Delegate Sub PasswordChangedEventHandler()
    Public Delegate Sub PinkButtonClickEventHandler()
    Public Delegate Sub PowerButtonClickEventHandler(ByVal PowerOn As Boolean)
    Public Delegate Sub PresetDescriptionChangedEventHandler(ByVal PresetNum As Byte, ByVal newDescription As String)
    Public Delegate Sub PriorityInputChangedEventHandler(ByVal NewInput As Integer)
    Public Delegate Sub PullBinButtonClickEventHandler()
    Public Delegate Sub RatioUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub RefreshPresetTableButton_ClickedEventHandler()
    Public Delegate Sub ReleaseUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub ResetButtonButton_ClickedEventHandler()
    Public Delegate Sub RestartButtonClickedEventHandler()
    Public Delegate Sub SaveButtonEnabledEventHandler()
    Public Delegate Sub SavePresetButton_ClickedEventHandler()
    Public Delegate Sub SaveSteeringPresetButtonClickedEventHandler()
    Public Delegate Sub SevenSegButton_ClickedEventHandler(ByVal SevenSegOn As Boolean)
    Public Delegate Sub SineButtonClickEventHandler()
    Public Delegate Sub SinelevelUpDownValueChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub SizeButtonClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub SoftUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub TestIC1ClickedEventHandler()
    Public Delegate Sub TestIC2ClickedEventHandler()
    Public Delegate Sub TestIC3ClickedEventHandler()
    Public Delegate Sub TestIC4ClickedEventHandler()
    Public Delegate Sub TestIC5ClickedEventHandler()
    Public Delegate Sub TestIC6ClickedEventHandler()
    Public Delegate Sub TestToneClickEventHandler(ByVal ToneOn As Boolean)
    Public Delegate Sub TestToneFreqUpDownValueChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub TestToneLevelUpDownValueChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub ThresholdUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub ToggleLEDButtonClickEventHandler(ByVal LEDOn As Boolean)
    Public Delegate Sub ToggleLEDButtonClickICEventHandler(ByVal column As Byte, ByVal LEDOn As Boolean)
    Public Delegate Sub saveToDSPButtonClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    'MUSIC FILTER PANEL CONTROLS
    'Connection Panel
    Public Event CNTxBundleChanged As CNTxBundleChangedEventHandler
    ''' <summary>
    ''' Only transmitters 1 and 2 have bundle controls. Any other TxNum skips Dirty but still raises
    ''' CNTxBundleChanged.
    ''' </summary>
    Private Sub CNTxBundle_ValueChanged(ByVal TxNum As Integer, ByVal NewBundle As Integer) Handles _ConnectPanel.CNTxBundleChanged
        Select Case TxNum
            Case 1
                Dirty(_ConnectPanel.CNTx1Bundle)
            Case 2
                Dirty(_ConnectPanel.CNTx2Bundle)
        End Select
        RaiseEvent CNTxBundleChanged(TxNum, NewBundle)
    End Sub
    Public Event CNTxBRChanged As CNTxBRChangedEventHandler
    ''' <summary>
    ''' Maps transmitter and channel, each 1 or 2, to one of four bit-resolution controls; TxNum 2
    ''' with ChNum 1 dirties CNTx2BR1. Other numbers skip Dirty, and the event is still raised with
    ''' NewBR unchanged.
    ''' </summary>
    Private Sub CNTxBR_SelectedItemChanged(ByVal TxNum As Integer, ByVal ChNum As Integer, ByVal NewBR As IBundles.BitResolution) Handles _ConnectPanel.CNTxBRChanged
        Select Case TxNum
            Case 1
                Select Case ChNum
                    Case 1
                        Dirty(_ConnectPanel.CNTx1BR1)
                    Case 2
                        Dirty(_ConnectPanel.CNTx1BR2)
                End Select
            Case 2
                Select Case ChNum
                    Case 1
                        Dirty(_ConnectPanel.CNTx2BR1)
                    Case 2
                        Dirty(_ConnectPanel.CNTx2BR2)
                End Select
        End Select
        RaiseEvent CNTxBRChanged(TxNum, ChNum, NewBR)
    End Sub

    'EQ Panel
    Public Event EQBypassClick As EQBypassClickEventHandler
    ''' <summary>
    ''' EQNum n finds "EQBypass" &amp; n in EQPanel. That name reaches Dirty's button branch, which
    ''' logs "parametric equalizer n bypass" with True or False taken from the eq_off image. Being
    ''' Friend, it can also be called directly with the same effect.
    ''' </summary>
    Friend Sub EQBypass_Click(ByVal EQNum As Integer, ByVal BypassOn As Boolean) Handles _ControlPanel.EQBypassClick
        Dirty(_ControlPanel.EQPanel.Controls("EQBypass" & EQNum.ToString))
        RaiseEvent EQBypassClick(EQNum, BypassOn)
    End Sub
    Public Event GainPEQValueChanged As GainPEQValueChangedEventHandler
    ''' <summary>
    ''' EQNum 3 dirties "GainPEQ3", which ProperName turns into "parametric equalizer 3 gain". Bands
    ''' 1 to 8 have names there; other numbers log "Unknown".
    ''' </summary>
    Private Sub GainPEQ_ValueChanged(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _ControlPanel.GainPEQValueChanged
        Dirty(_ControlPanel.EQPanel.Controls("GainPEQ" & EQNum.ToString))
        RaiseEvent GainPEQValueChanged(EQNum, NewValue)
    End Sub
    Public Event FreqPEQValueChanged As FreqPEQValueChangedEventHandler
    ''' <summary>
    ''' Same lookup with the "FreqPEQ" prefix; the value arrives as an Integer.
    ''' </summary>
    Private Sub FreqPEQ_ValueChanged(ByVal EQNum As Integer, ByVal NewValue As Integer) Handles _ControlPanel.FreqPEQValueChanged
        Dirty(_ControlPanel.EQPanel.Controls("FreqPEQ" & EQNum.ToString))
        RaiseEvent FreqPEQValueChanged(EQNum, NewValue)
    End Sub
    Public Event BndwPEQValueChanged As BndwPEQValueChangedEventHandler
    ''' <summary>
    ''' Same lookup with the "BndwPEQ" prefix; the value arrives as a Double.
    ''' </summary>
    Private Sub BndwPEQ_ValueChanged(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _ControlPanel.BndwPEQValueChanged
        Dirty(_ControlPanel.EQPanel.Controls("BndwPEQ" & EQNum.ToString))
        RaiseEvent BndwPEQValueChanged(EQNum, NewValue)
    End Sub

    'Advanced Filter Panel
    Public Event HighShelfGainChanged As HighShelfGainChangedEventHandler
    ''' <summary>
    ''' ProperName maps HighshelfGain to "high shelf gain"; the value is passed through as a Double.
    ''' </summary>
    Private Sub HighshelfGain_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.HighShelfGainChanged
        Dirty(_ControlPanel.HighshelfGain)
        RaiseEvent HighShelfGainChanged(NewValue)
    End Sub
    Public Event HighShelfFreqChanged As HighShelfFreqChangedEventHandler
    ''' <summary>
    ''' Logged as "high shelf filter frequency", with an Integer value.
    ''' </summary>
    Private Sub HighshelfFrequency_ValueChanged(ByVal NewValue As Integer) Handles _ControlPanel.HighShelfFreqChanged
        Dirty(_ControlPanel.HighshelfFrequency)
        RaiseEvent HighShelfFreqChanged(NewValue)
    End Sub
    Public Event HighShelfBypassClick As HighShelfBypassClickEventHandler
    ''' <summary>
    ''' A bypass button without "EQBypass" in its name is not logged by Dirty, though it still
    ''' enables saving.
    ''' </summary>
    Friend Sub HighShelfBypass_Click(ByVal BypassOn As Boolean) Handles _ControlPanel.HighShelfBypassClick
        Dirty(_ControlPanel.HighShelfBypass)
        RaiseEvent HighShelfBypassClick(BypassOn)
    End Sub
    Public Event LowShelfGainChanged As LowShelfGainChangedEventHandler
    ''' <summary>
    ''' Logged as "low shelf gain".
    ''' </summary>
    Private Sub LowshelfGain_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.LowShelfGainChanged
        Dirty(_ControlPanel.LowshelfGain)
        RaiseEvent LowShelfGainChanged(NewValue)
    End Sub
    Public Event LowShelfFreqChanged As LowShelfFreqChangedEventHandler
    ''' <summary>
    ''' Logged as "low shelf filter frequency".
    ''' </summary>
    Private Sub LowshelfFrequency_ValueChanged(ByVal NewValue As Integer) Handles _ControlPanel.LowShelfFreqChanged
        Dirty(_ControlPanel.LowshelfFrequency)
        RaiseEvent LowShelfFreqChanged(NewValue)
    End Sub
    Public Event LowShelfBypassClick As LowShelfBypassClickEventHandler
    ''' <summary>
    ''' As with the high shelf bypass, no log line but saving is enabled.
    ''' </summary>
    Friend Sub LowShelfBypass_Click(ByVal BypassOn As Boolean) Handles _ControlPanel.LowShelfBypassClick
        Dirty(_ControlPanel.LowShelfBypass)
        RaiseEvent LowShelfBypassClick(BypassOn)
    End Sub
    Public Event HighPassTypeChanged As HighPassTypeChangedEventHandler
    ''' <summary>
    ''' The ProperName entries for these selectors give log lines such as "high pass filter type".
    ''' </summary>
    Private Sub HightypeListBox_SelectedItemChanged(ByVal NewType As String) Handles _ControlPanel.HighPassTypeChanged
        Dirty(_ControlPanel.HightypeListBox)
        RaiseEvent HighPassTypeChanged(NewType)
    End Sub
    Public Event HighPassSlopeChanged As HighPassSlopeChangedEventHandler
    ''' <summary>
    ''' Logged as "high pass filter slope".
    ''' </summary>
    Private Sub HighSlopeListBox_SelectedItemChanged(ByVal NewValue As Integer) Handles _ControlPanel.HighPassSlopeChanged
        Dirty(_ControlPanel.HighSlopeListBox)
        RaiseEvent HighPassSlopeChanged(NewValue)
    End Sub
    Public Event HighPassFreqChanged As HighPassFreqChangedEventHandler
    ''' <summary>
    ''' Logged as "high pass filter frequency".
    ''' </summary>
    Private Sub FreqhighListBox_ValueChanged(ByVal NewValue As Integer) Handles _ControlPanel.HighPassFreqChanged
        Dirty(_ControlPanel.FreqhighListBox)
        RaiseEvent HighPassFreqChanged(NewValue)
    End Sub
    Public Event HighPassBypassClick As HighPassBypassClickEventHandler
    ''' <summary>
    ''' Bypassed is passed through unchanged; the bypass button itself is not logged.
    ''' </summary>
    Friend Sub HighPassBypass_Click(ByVal Bypassed As Boolean) Handles _ControlPanel.HighPassBypassClick
        Dirty(_ControlPanel.HighPassBypass)
        RaiseEvent HighPassBypassClick(Bypassed)
    End Sub
    Public Event LowPassTypeChanged As LowPassTypeChangedEventHandler
    ''' <summary>
    ''' Logged as "low pass filter type".
    ''' </summary>
    Private Sub LowtypeListBox_SelectedItemChanged(ByVal NewType As String) Handles _ControlPanel.LowPassTypeChanged
        Dirty(_ControlPanel.LowtypeListBox)
        RaiseEvent LowPassTypeChanged(NewType)
    End Sub
    Public Event LowPassSlopeChanged As LowPassSlopeChangedEventHandler
    ''' <summary>
    ''' Logged as "low pass filter slope".
    ''' </summary>
    Private Sub LowSlopeListBox_SelectedItemChanged(ByVal NewValue As Integer) Handles _ControlPanel.LowPassSlopeChanged
        Dirty(_ControlPanel.LowSlopeListBox)
        RaiseEvent LowPassSlopeChanged(NewValue)
    End Sub
    Public Event LowPassFreqChanged As LowPassFreqChangedEventHandler
    ''' <summary>
    ''' Logged as "low pass filter frequency".
    ''' </summary>
    Private Sub FreqlowListbox_ValueChanged(ByVal NewValue As Integer) Handles _ControlPanel.LowPassFreqChanged
        Dirty(_ControlPanel.FreqlowListbox)
        RaiseEvent LowPassFreqChanged(NewValue)
    End Sub
    Public Event LowPassBypassClick As LowPassBypassClickEventHandler
    ''' <summary>
    ''' BypassOn is passed through; no log line for the button.
    ''' </summary>
    Friend Sub LowPassBypass_Click(ByVal BypassOn As Boolean) Handles _ControlPanel.LowPassBypassClick
        Dirty(_ControlPanel.LowPassBypass)
        RaiseEvent LowPassBypassClick(BypassOn)
    End Sub

    Public Event BypassAllFiltersButtonClick As BypassAllFiltersButtonClickEventHandler
    ''' <summary>
    ''' The bypass-all button has no "EQBypass" in its name, so Dirty enables saving without
    ''' logging.
    ''' </summary>
    Friend Sub BypassAllFiltersButton_Click(ByVal BypassAllOn As Boolean) Handles _ControlPanel.BypassAllFiltersButtonClick
        Dirty(_ControlPanel.BypassAllFiltersButton)
        RaiseEvent BypassAllFiltersButtonClick(BypassAllOn)
    End Sub

    'COMPRESSOR CONTROLS
    Public Event BypassCompressorButtonClick As BypassCompressorButtonClickEventHandler
    ''' <summary>
    ''' ProperName has "compressor bypass" for this name, but Dirty's button branch logs only EQ
    ''' bypass buttons, so nothing is written if it is a Button.
    ''' </summary>
    Private Sub BypassCompressorButton_Click(ByVal BypassOn As Boolean) Handles _ControlPanel.BypassCompressorButtonClick
        Dirty(_ControlPanel.BypassCompressorButton)
        RaiseEvent BypassCompressorButtonClick(BypassOn)
    End Sub
    Public Event ThresholdUpDownValueChanged As ThresholdUpDownValueChangedEventHandler
    ''' <summary>
    ''' Logged as "compressor threshold".
    ''' </summary>
    Private Sub ThresholdUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.ThresholdUpDownValueChanged
        Dirty(_ControlPanel.ThresholdUpDown)
        RaiseEvent ThresholdUpDownValueChanged(NewValue)
    End Sub

    Public Event RatioUpDownValueChanged As RatioUpDownValueChangedEventHandler
    ''' <summary>
    ''' Logged as "compressor ratio".
    ''' </summary>
    Private Sub RatioUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.RatioUpDownValueChanged
        Dirty(_ControlPanel.RatioUpDown)
        RaiseEvent RatioUpDownValueChanged(NewValue)
    End Sub

    Public Event AttackUpDownValueChanged As AttackUpDownValueChangedEventHandler
    ''' <summary>
    ''' Logged as "compressor attack time".
    ''' </summary>
    Private Sub AttackUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.AttackUpDownValueChanged
        Dirty(_ControlPanel.AttackUpDown)
        RaiseEvent AttackUpDownValueChanged(NewValue)
    End Sub

    Public Event ReleaseUpDownValueChanged As ReleaseUpDownValueChangedEventHandler
    ''' <summary>
    ''' Logged as "compressor release time".
    ''' </summary>
    Private Sub ReleaseUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.ReleaseUpDownValueChanged
        Dirty(_ControlPanel.ReleaseUpDown)
        RaiseEvent ReleaseUpDownValueChanged(NewValue)
    End Sub

    Public Event SoftUpDownValueChanged As SoftUpDownValueChangedEventHandler
    ''' <summary>
    ''' Logged as "compressor soft knee".
    ''' </summary>
    Private Sub SoftUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.SoftUpDownValueChanged
        Dirty(_ControlPanel.SoftUpDown)
        RaiseEvent SoftUpDownValueChanged(NewValue)
    End Sub

    Public Event MakeUpGainUpDownValueChanged As MakeUpGainUpDownValueChangedEventHandler
    Private Sub MakeUpGainUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.MakeUpGainUpDownValueChanged
        ' The same event comes from the slider or the numeric box, and the focused one is dirtied
        ' because Dirty ignores an unfocused control. ProperName has no entry for either name, so
        ' the log reads "Unknown".
        If _ControlPanel.MakeUpGainSlider.Focused Then
            Dirty(_ControlPanel.MakeUpGainSlider)
        Else
            Dirty(_ControlPanel.MakeUpGainUpDown)
        End If
        RaiseEvent MakeUpGainUpDownValueChanged(NewValue)
    End Sub

    Public Event DelayUpDownValueChanged As DelayUpDownValueChangedEventHandler
    ''' <summary>
    ''' Handles both the numeric box and the slider. Focus is moved to DelayUpDown first so Dirty's
    ''' focus test passes even when the slider was used, which takes focus away from the slider.
    ''' ProperName maps DelayUpDown to "delay".
    ''' </summary>
    Private Sub DelayUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.DelayUpDownValueChanged, _ControlPanel.DelaySliderValueChanged
        _ControlPanel.DelayUpDown.Focus()
        Dirty(_ControlPanel.DelayUpDown)
        RaiseEvent DelayUpDownValueChanged(NewValue)
    End Sub

    'DUCKER CONTROLS
    Public Event DuckerOnOffCheck_Changed As DuckerOnOffCheck_ChangedEventHandler
    Private Sub DuckerOnOff_CheckedChanged(ByVal DuckerOn As Boolean) Handles _ControlPanel.DuckerOnOffCheck_Changed
        'handle events from UI, make sure that change bar is on
        Dirty(_ControlPanel.DuckerOnOff)
        RaiseEvent DuckerOnOffCheck_Changed(DuckerOn)
    End Sub
    Public Event DuckerAttack_Changed As DuckerAttack_ChangedEventHandler
    ''' <summary>
    ''' The ducker controls have no ProperName entries, so their log lines name "Unknown".
    ''' </summary>
    Private Sub DuckerAttackUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.DuckerAttack_Changed
        Dirty(_ControlPanel.DuckerAttackUpDown)
        RaiseEvent DuckerAttack_Changed(NewValue)
    End Sub
    Public Event DuckerHold_Changed As DuckerHold_ChangedEventHandler
    ''' <summary>
    ''' Hold time is dirtied and re-raised the same way as attack.
    ''' </summary>
    Private Sub DuckerHoldUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.DuckerHold_Changed
        Dirty(_ControlPanel.DuckerHoldUpDown)
        RaiseEvent DuckerHold_Changed(NewValue)
    End Sub
    Public Event DuckerRelease_Changed As DuckerRelease_ChangedEventHandler
    ''' <summary>
    ''' Release time is dirtied and re-raised the same way.
    ''' </summary>
    Private Sub DuckerReleaseUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.DuckerRelease_Changed
        Dirty(_ControlPanel.DuckerReleaseUpDown)
        RaiseEvent DuckerRelease_Changed(NewValue)
    End Sub
    Public Event DuckerThreshold_Changed As DuckerThreshold_ChangedEventHandler
    ''' <summary>
    ''' Threshold is dirtied and re-raised the same way.
    ''' </summary>
    Private Sub DuckerThresholdUpDown_ValueChanged(ByVal NewValue As Double) Handles _ControlPanel.DuckerThreshold_Changed
        Dirty(_ControlPanel.DuckerThresholdUpDown)
        RaiseEvent DuckerThreshold_Changed(NewValue)
    End Sub

    'MUSIC FILTER CONVERSIONS
    Friend Function SliderToFreq(ByVal sliderval As Double) As Integer
        ' Divides by 10, then maps through four segments of nine steps each: 1 to 9 covers 20 to
        ' 100 in steps of 10, 9 to 18 covers 100 to 1000, 18 to 27 covers 1000 to 10000, and the
        ' rest counts up from 10000. For example, 150 gives 15, then 100 + 6*100 = 700; 50 gives
        ' 60; 250 gives 8000. The Double result is rounded to the nearest Integer on return.
        sliderval = sliderval / 10
        If sliderval >= 1 And sliderval < 9 Then
            Return 20 + ((sliderval - 1) * 10)
        ElseIf sliderval < 18 Then
            Return 100 + ((sliderval - 9) * 100)
        ElseIf sliderval < 27 Then
            Return 1000 + ((sliderval - 18) * 1000)
        Else
            Return 10000 + ((sliderval - 27) * 10000)
        End If
    End Function

    ''' <summary>
    ''' Inverse of SliderToFreq using the same segments: 700 gives (600/100)+9 = 15, which returns
    ''' 150; 60 gives 4+1 = 5, which returns 50. The result is rounded to an Integer.
    ''' </summary>
    Friend Function FreqToSlider(ByVal FreqVal As Integer) As Integer
        Dim fval As Double
        If FreqVal < 100 Then
            fval = ((FreqVal - 20) / 10) + 1
        ElseIf FreqVal < 1000 Then
            fval = ((FreqVal - 100) / 100) + 9
        ElseIf FreqVal < 10000 Then
            fval = ((FreqVal - 1000) / 1000) + 18
        Else
            fval = ((FreqVal - 10000) / 10000) + 27
        End If
        Return fval * 10
    End Function

    ''' <summary>
    ''' Two-segment scale. Slider values from 0 down to -99 are divided by 10, so -50 gives -5, and
    ''' -100 or lower are offset by 90, so -150 gives -60; both segments give -10 at -100. Halves
    ''' round to even, so -45 gives -4. Positive input matches neither branch and returns 0, the
    ''' Integer default.
    ''' </summary>
    Friend Function SliderToGain(ByVal sliderval As Double) As Integer
        If sliderval <= 0 And sliderval > -100 Then
            Return sliderval / 10
        ElseIf sliderval <= -100 Then
            Return sliderval + 90
        End If
    End Function

    ''' <summary>
    ''' Inverse of SliderToGain. Gains above -10 are multiplied by 10, so -5 gives -50; -10 and
    ''' below have 90 subtracted, so -60 gives -150 and -10 gives -100.
    ''' </summary>
    Friend Function GainToSlider(ByVal GainVal As Integer) As Integer
        Dim gval As Double
        If GainVal > -10 Then
            gval = GainVal * 10
        Else
            gval = GainVal - 90
        End If
        Return CInt(gval)
    End Function

    'PEQ HELPER FUNCTIONS: PEQNUM is the index of the PEQ Array (i.e. PEQ #1 has index 0 in array)
    Private Function ActivePEQ() As Integer
        ' Always returns 0, the array index of PEQ number 1 under the indexing noted above.
        Dim PEQNum As Integer = 0
        Return PEQNum
    End Function

    Public Event AllPass_QChanged As AllPass_QChangedEventHandler
    ''' <summary>
    ''' APnum 1 dirties "AllPassQ1" inside "APBox1" on TabAllPass. Both names must exist for Dirty
    ''' to read Focused.
    ''' </summary>
    Private Sub AllPassQ_ValueChanged(ByVal APnum As Integer, ByVal newQ As Double) Handles _CrossoverPanel.AllPass_QChanged
        Dirty(_CrossoverPanel.TabAllPass.Controls("APBox" & APnum.ToString).Controls("AllPassQ" & APnum.ToString))
        RaiseEvent AllPass_QChanged(APnum, newQ)
    End Sub
    Public Event AllPass_FreqChanged As AllPass_FreqChangedEventHandler

#Region "SetLogs"

    ''' <summary>
    ''' Builds the line "Set &lt;kind&gt; '&lt;name&gt;'&lt;suffix&gt; to have a &lt;what&gt; of
    ''' &lt;value&gt;" from WhosMyDaddy and hands it to GlobalFunctions.Log. For example, a group
    ''' named Stage with "gain" and "-20" gives: Set Group 'Stage' to have a gain of -20. Nothing is
    ''' logged when either string is empty.
    ''' </summary>
    Protected Sub SetLog(ByVal WhatToLog As String, ByVal LogValue As String)
        Dim Dad() As String = WhosMyDaddy()

        If WhatToLog = "" Or LogValue = "" Then
        Else
            GlobalFunctions.Log("Set " & Dad(0) & " '" & Dad(1) & "'" & Dad(2) & " to have a " & WhatToLog & " of " & LogValue)
        End If
    End Sub

    ''' <summary>
    ''' Same format as SetLog with "Failed to set" in front, and the same empty-string guard.
    ''' </summary>
    Protected Sub FailSetLog(ByVal WhatToLog As String, ByVal LogValue As String)
        Dim Dad() As String = WhosMyDaddy()

        If WhatToLog = "" Or LogValue = "" Then
        Else
            GlobalFunctions.Log("Failed to set " & Dad(0) & " '" & Dad(1) & "'" & Dad(2) & " to have a " & WhatToLog & " of " & LogValue)
        End If
    End Sub

    ''' <summary>
    ''' Logs with no empty-string check, so an empty WhatTest still produces a line ending in "with
    ''' ".
    ''' </summary>
    Protected Sub TestLog(ByVal WhatTest As String)
        Dim Dad() As String = WhosMyDaddy()
        GlobalFunctions.Log("Tested " & Dad(0) & " '" & Dad(1) & "'" & Dad(2) & " with " & WhatTest)
    End Sub

    ''' <summary>
    ''' Describes the parent by its full type name as a string. DALROTO.Amp gives "Amp", its Name,
    ''' and " (" plus myAmp.MACAddress plus ")". DALROTO.Group gives "Group" and its Name with an
    ''' empty suffix, and anything else gives "Unknown" twice. Parent must be set, since GetType on
    ''' Nothing throws NullReferenceException, so the log helpers work only once the panel has a
    ''' parent.
    ''' </summary>
    Private Function WhosMyDaddy() As String()
        Dim Dad(2) As String

        Select Case (Me.Parent.GetType().ToString)
            Case "DALROTO.Amp"
                Dad(0) = "Amp"
                Dad(1) = CType(Me.Parent, Amp).Name
                Dad(2) = " (" & CType(Me.Parent, Amp).myAmp.MACAddress & ")"
                Return Dad
            Case "DALROTO.Group"
                Dad(0) = "Group"
                Dad(1) = CType(Me.Parent, Group).Name
                Dad(2) = ""
                Return Dad
            Case Else
                Dad(0) = "Unknown"
                Dad(1) = "Unknown"
                Dad(2) = ""
                Return Dad
        End Select

    End Function

    ''' <summary>
    ''' Turns control names into the words used in log lines. Unlisted names return "Unknown", which
    ''' SetLog still writes because it is not empty. For the numbered EQ controls the band number is
    ''' cut from the name: "GainPEQ3".Substring(7) is "3", and "EQBypass5".Substring(8) is "5".
    ''' </summary>
    Private Function ProperName(ByVal ControlName As String) As String
        Select Case ControlName

            'Connections Page
            Case "NameText"
                Return "name"
            Case "LocationText"
                Return "location"


                'Control Page
            Case "TestToneLevelUpDown"
                ' One level box serves both test signals, so the wording follows the active one.
                ' The frequency box is enabled only while sine is selected, as set by
                ' SineButton_Click and PinkButton_Click.
                If TestToneFreqUpDown.Enabled Then
                    Return "sine tone gain"
                Else
                    Return "pink tone gain"
                End If
            Case "TestToneFreqUpDown"
                Return "sine tone frequency"
            Case "DelayUpDown", "DelaySlider"
                Return "delay"
            Case "GainUpDown", "GainSlider"
                Return "gain"
            Case "BypassCompressorButton"
                Return "compressor bypass"
            Case "ThresholdUpDown"
                Return "compressor threshold"
            Case "RatioUpDown"
                Return "compressor ratio"
            Case "AttackUpDown"
                Return "compressor attack time"
            Case "ReleaseUpDown"
                Return "compressor release time"
            Case "SoftUpDown"
                Return "compressor soft knee"
            Case "GainPEQ1", "GainPEQ2", "GainPEQ3", "GainPEQ4", "GainPEQ5", "GainPEQ6", "GainPEQ7", "GainPEQ8"
                Return "parametric equalizer " & ControlName.Substring(7) & " gain"
            Case "FreqPEQ1", "FreqPEQ2", "FreqPEQ3", "FreqPEQ4", "FreqPEQ5", "FreqPEQ6", "FreqPEQ7", "FreqPEQ8"
                Return "parametric equalizer " & ControlName.Substring(7) & " frequency"
            Case "BndwPEQ1", "BndwPEQ2", "BndwPEQ3", "BndwPEQ4", "BndwPEQ5", "BndwPEQ6", "BndwPEQ7", "BndwPEQ8"
                Return "parametric equalizer " & ControlName.Substring(7) & " bandwidth"
            Case "EQBypass1", "EQBypass2", "EQBypass3", "EQBypass4", "EQBypass5", "EQBypass6", "EQBypass7", "EQBypass8"
                Return "parametric equalizer " & ControlName.Substring(8) & " bypass"
            Case "FreqhighListBox", "FreqhighSlider"
                Return "high pass filter frequency"
            Case "HightypeListBox"
                Return "high pass filter type"
            Case "HighSlopeListBox"
                Return "high pass filter slope"
            Case "FreqlowListbox", "FreqlowSlider"
                Return "low pass filter frequency"
            Case "LowtypeListBox"
                Return "low pass filter type"
            Case "LowSlopeListBox"
                Return "low pass filter slope"
            Case "LowshelfFrequency", "LowShelfFreqSlider"
                Return "low shelf filter frequency"
            Case "LowshelfGain", "LowShelfGainSlider"
                Return "low shelf gain"
            Case "HighshelfFrequency", "HighShelfFreqSlider"
                Return "high shelf filter frequency"
            Case "HighshelfGain", "HighShelfGainSlider"
                Return "high shelf gain"


                'Supervise Page
            Case "'InputUpDown"
                Return "main input"
            Case "'DuckerUpDown"
                Return "priority input"
            Case "Cob1UpDown"
                Return "calrilix output 1"
            Case "Cob2UpDown"
                Return "calrilix output 2"
            ' Panel names used by the IO handlers. Dirty checks these words for "main" and
            ' "priority" to decide which set of radio buttons gives the logged value.
            Case "PanelMain"
                Return "main input"
            Case "PanelPriority"
                Return "priority input"
            Case "PanelCNOut1"
                Return "calrilix out 1"
            Case "PanelCNOut2"
                Return "calrilix out 2"
            Case "CNRx1Bundle"
                Return "calrilix receiver 1 bundle"
            Case "CNRx2Bundle"
                Return "calrilix receiver 2 bundle"
            Case "CNTx1Bundle"
                Return "calrilix transmitter 1 bundle"
            Case "CNTx2Bundle"
                Return "calrilix transmitter 2 bundle"
            Case "CNTx1BR1"
                Return "calrilix transmitter 1, channel 1 bit-rate"
            Case "CNTx1BR2"
                Return "calrilix transmitter 1, channel 2 bit-rate"
            Case "CNTx2BR1"
                Return "calrilix transmitter 2, channel 1 bit-rate"
            Case "CNTx2BR2"
                Return "calrilix transmitter 2, channel 2 bit-rate"
                'For crap i've missed
            Case Else
                Return "Unknown"
        End Select

    End Function

#End Region ' SetLogs

#Region "Set Mode"

    ''' <summary>
    ''' An enabled NameText is taken to mean designer mode is already applied, so the method returns
    ''' without changing CurrentMode or the child panel.
    ''' </summary>
    Public Sub SetDesignerMode()
        If NameText.Enabled = True Then
            Return
        End If

        NameText.Enabled = True
        LocationText.Enabled = True

        MuteGroupBox.Enabled = True
        PowerButton.Enabled = True
        PowerLabel.Enabled = True

        GainSlider.Enabled = True
        GainUpDown.Enabled = True

        InputGainInvertButton.Enabled = True

        'Engineering Mode Controls
        If Engineering = True Then
            ' The save button is shown only when Engineering is true; otherwise its visibility is
            ' left as it was.
            saveToDSPButton.Visible = True
        End If

        CurrentMode = OperatingMode.DesignerMode
        ' While hidden, only CurrentMode is stored, and MainTabs_Selected applies it to the next
        ' panel it builds. When visible, only the IO, Filters and About panels are updated here,
        ' and MainTabs.SelectedTab must not be Nothing.
        If Not Me.Visible = True Then
            Return
        End If

        If MainTabs.SelectedTab.Equals(TabIO) Then
            _ConnectPanel.SetDesignerMode()
        ElseIf MainTabs.SelectedTab.Equals(TabFilters) Then
            _ControlPanel.SetDesignerMode()
        ElseIf MainTabs.SelectedTab.Equals(TabAbout) Then
            _SupervisePanel.SetDesignerMode()
        End If
    End Sub

    ''' <summary>
    ''' Enables the side controls only as far as the OperatorDetails flags allow (Mutes, Power,
    ''' InputGain), hides the save button, and records the mode before updating the visible page's
    ''' panel. When Engineering is true the crossover and engineering pages are removed, so they are
    ''' not offered in this mode.
    ''' </summary>
    Public Sub SetOperatorMode()
        NameText.Enabled = False
        LocationText.Enabled = False

        MuteGroupBox.Enabled = OperatorDetails.Mutes
        PowerButton.Enabled = OperatorDetails.Power
        PowerLabel.Enabled = OperatorDetails.Power

        GainSlider.Enabled = OperatorDetails.InputGain
        GainUpDown.Enabled = OperatorDetails.InputGain

        InputGainInvertButton.Enabled = OperatorDetails.InputGain

        saveToDSPButton.Visible = False
        CurrentMode = OperatingMode.OperatorMode

        If Me.Visible = True Then
            Select Case True
                Case MainTabs.SelectedTab.Equals(TabIO)
                    _ConnectPanel.SetOperatorMode()
                Case MainTabs.SelectedTab.Equals(TabFilters)
                    _ControlPanel.SetOperatorMode()
                Case MainTabs.SelectedTab.Equals(TabControlIC)
                    _IconyxPanel.SetOperatorMode()
                Case MainTabs.SelectedTab.Equals(TabAbout)
                    _SupervisePanel.SetOperatorMode()
            End Select
        End If

        If Engineering = True Then
            MainTabs.TabPages.Remove(TabXover)
            MainTabs.TabPages.Remove(TabEngineering)
        End If
    End Sub

    ''' <summary>
    ''' Same as SetOperatorMode, but driven by the SupervisorDetails flags and recording
    ''' SupervisorMode. The same four panels get the mode, and the same two pages are removed when
    ''' Engineering is true.
    ''' </summary>
    Public Sub SetSupervisorMode()
        NameText.Enabled = False
        LocationText.Enabled = False

        MuteGroupBox.Enabled = SupervisorDetails.Mutes
        PowerButton.Enabled = SupervisorDetails.Power
        PowerLabel.Enabled = SupervisorDetails.Power

        GainSlider.Enabled = SupervisorDetails.InputGain
        GainUpDown.Enabled = SupervisorDetails.InputGain

        InputGainInvertButton.Enabled = SupervisorDetails.InputGain
        saveToDSPButton.Visible = False
        CurrentMode = OperatingMode.SupervisorMode

        If Me.Visible = True Then
            Select Case True
                Case MainTabs.SelectedTab.Equals(TabIO)
                    _ConnectPanel.SetSupervisorMode()
                Case MainTabs.SelectedTab.Equals(TabFilters)
                    _ControlPanel.SetSupervisorMode()
                Case MainTabs.SelectedTab.Equals(TabControlIC)
                    _IconyxPanel.SetSupervisorMode()
                Case MainTabs.SelectedTab.Equals(TabAbout)
                    _SupervisePanel.SetSupervisorMode()
            End Select
        End If

        If Engineering = True Then
            MainTabs.TabPages.Remove(TabXover)
            MainTabs.TabPages.Remove(TabEngineering)
        End If
    End Sub

#End Region

#Region "Manage Events"

#Region "ConnectPanel"
    Public Event InputCheck_Changed(ByVal Checked As Boolean)
    ''' <summary>
    ''' If InputCheck is a CheckBox, Dirty has no branch for it: saving is enabled and ObjectDirty
    ''' raised, but no log line is written. The same holds for the other check handlers below.
    ''' </summary>
    Private Sub InputCheck_CheckedChanged(ByVal Checked As Boolean) Handles _ConnectPanel.InputCheck_Changed
        Dirty(_ConnectPanel.InputCheck)
        RaiseEvent InputCheck_Changed(Checked)
    End Sub


    Public Event DuckerCheck_Changed(ByVal Checked As Boolean)
    ''' <summary>
    ''' Same path as InputCheck for the priority check.
    ''' </summary>
    Private Sub DuckerCheck_CheckedChanged(ByVal Checked As Boolean) Handles _ConnectPanel.DuckerCheck_Changed
        Dirty(_ConnectPanel.DuckerCheck)
        RaiseEvent DuckerCheck_Changed(Checked)
    End Sub


#End Region ' ConnectPanel

    Public Sub FireAllChecks()
        'Does Nothing: kept to maintain compatibility with typical ACPanel paradigm
    End Sub
    Public Sub FireAllChecks(ByVal Level As SpeakerNetForm.AccessLevel)
        If Level = SpeakerNetForm.AccessLevel.DesignerLevel Or (Level = SpeakerNetForm.AccessLevel.OperatorLevel And OperatorDetails.Main) Or (Level = SpeakerNetForm.AccessLevel.SupervisorLevel And SupervisorDetails.Main) Then
        End If

        If Level = SpeakerNetForm.AccessLevel.DesignerLevel Or (Level = SpeakerNetForm.AccessLevel.OperatorLevel And OperatorDetails.Priority) Or (Level = SpeakerNetForm.AccessLevel.SupervisorLevel And SupervisorDetails.Priority) Then
        End If

    End Sub

#Region "ControlPanel"
    Public Event CompressorCheck_Changed(ByVal Checked As Boolean)
    ''' <summary>
    ''' Same check-box path; the compressor check is dirtied before the event is raised.
    ''' </summary>
    Private Sub CompressorCheck_CheckChanged(ByVal Checked As Boolean) Handles _ControlPanel.CompressorCheck_Changed
        Dirty(_ControlPanel.CompressorCheck)
        RaiseEvent CompressorCheck_Changed(Checked)
    End Sub

    Public Event HighPassCheck_Changed(ByVal Checked As Boolean)
    ''' <summary>
    ''' Same check-box path for the high-pass check.
    ''' </summary>
    Private Sub HighPassCheck_CheckChanged(ByVal Checked As Boolean) Handles _ControlPanel.HighPassCheck_Changed
        Dirty(_ControlPanel.HighPassCheck)
        RaiseEvent HighPassCheck_Changed(Checked)
    End Sub

    Public Event LowShelfCheck_Changed(ByVal Checked As Boolean)
    ''' <summary>
    ''' Same check-box path for the low-shelf check.
    ''' </summary>
    Private Sub LowShelfCheck_CheckChanged(ByVal Checked As Boolean) Handles _ControlPanel.LowShelfCheck_Changed
        Dirty(_ControlPanel.LowShelfCheck)
        RaiseEvent LowShelfCheck_Changed(Checked)
    End Sub


    Public Event EQCheck_Changed(ByVal EQNum As Integer, ByVal Checked As Boolean)
    Private Sub EQCheck_CheckChanged(ByVal EQNum As Integer, ByVal Checked As Boolean) Handles _ControlPanel.EQCheck_Changed
        ' Looks up "EQ" & n & "Check" in EQPanel, so EQNum 4 dirties "EQ4Check". A missing name
        ' makes Dirty throw.
        Dirty(_ControlPanel.EQPanel.Controls("EQ" & EQNum.ToString & "Check"))
        RaiseEvent EQCheck_Changed(EQNum, Checked)
    End Sub


    Public Event HighShelfCheck_Changed(ByVal Checked As Boolean)
    ''' <summary>
    ''' Same check-box path for the high-shelf check.
    ''' </summary>
    Private Sub HighShelfCheck_CheckChanged(ByVal Checked As Boolean) Handles _ControlPanel.HighShelfCheck_Changed
        Dirty(_ControlPanel.HighShelfCheck)
        RaiseEvent HighShelfCheck_Changed(Checked)
    End Sub


    Public Event LowPassCheck_Changed(ByVal Checked As Boolean)
    ''' <summary>
    ''' Same check-box path for the low-pass check.
    ''' </summary>
    Private Sub LowPassCheck_CheckChanged(ByVal Checked As Boolean) Handles _ControlPanel.LowPassCheck_Changed
        Dirty(_ControlPanel.LowPassCheck)
        RaiseEvent LowPassCheck_Changed(Checked)
    End Sub

#End Region ' ControlPanel

#Region "Supervise Panel"
    Public Event ListenToMeClicked(ByVal Listen As Boolean)
    ''' <summary>
    ''' Forwarded without Dirty, so it neither enables saving nor logs.
    ''' </summary>
    Private Sub ListenToMe_Clicked(ByVal Listen As Boolean) Handles _SupervisePanel.ListenToMeClicked
        RaiseEvent ListenToMeClicked(Listen)
    End Sub


    Public Event ListenerGain_Changed(ByVal NewGain As Double)
    Private Sub ListenerGainValueChanged(ByVal NewGain As Double) Handles _SupervisePanel.ListenerGain_Changed
        ' ListenerGainUpDown has no ProperName entry, so its log line names "Unknown".
        Dirty(_SupervisePanel.ListenerGainUpDown)
        RaiseEvent ListenerGain_Changed(NewGain)
    End Sub


    Public Event TestLFClicked()
    ''' <summary>
    ''' The LF, MF and HF test clicks are forwarded without Dirty.
    ''' </summary>
    Private Sub TestLFButton_Click() Handles _SupervisePanel.TestLFClicked
        RaiseEvent TestLFClicked()
    End Sub

    Public Event TestMFClicked()
    ''' <summary>
    ''' Same forward for the MF test click.
    ''' </summary>
    Private Sub TestMFButton_Click() Handles _SupervisePanel.TestMFClicked
        RaiseEvent TestMFClicked()
    End Sub

    Public Event TestHFClicked()
    ''' <summary>
    ''' Same forward for the HF test click.
    ''' </summary>
    Private Sub TestHFButton_Click() Handles _SupervisePanel.TestHFClicked
        RaiseEvent TestHFClicked()
    End Sub


    Public Event ListenerCheck_Changed(ByVal MakeMeListener As Boolean)
    ''' <summary>
    ''' MakeMeListener is passed through unchanged, without Dirty.
    ''' </summary>
    Private Sub ListenerCheck_CheckedChanged(ByVal MakeMeListener As Boolean) Handles _SupervisePanel.ListenerCheck_Changed
        RaiseEvent ListenerCheck_Changed(MakeMeListener)
    End Sub


    ''' <summary>
    ''' One handler serves the view-log button of both supervise panels and opens the log through
    ''' GlobalFunctions.ViewLog.
    ''' </summary>
    Private Sub ViewLogButton_Click() Handles _SupervisePanel.ViewLogButtonClicked, _SupervisePanelIC.ViewLogButtonClicked
        GlobalFunctions.ViewLog()
    End Sub

#End Region ' Supervise Panel

#End Region ' Manage Events

End Class

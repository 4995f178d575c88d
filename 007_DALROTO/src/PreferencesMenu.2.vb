Imports gts = DALROTO.GlobalTextStrings
Imports bwSharedGlobals
Imports Common

Partial Public Class PreferencesMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These display controls are Private, so unlike the Friend controls they can only be reached
    ''' from inside this class.
    ''' </summary>
    Private WithEvents textBoxEarHeight As System.Windows.Forms.TextBox
    Private WithEvents checkBoxShowThirds As System.Windows.Forms.CheckBox
    Private WithEvents checkBoxDrawAxis As System.Windows.Forms.CheckBox
    Private WithEvents checkBoxDrawGrid As System.Windows.Forms.CheckBox
    Private WithEvents checkBoxOpeningAngle As System.Windows.Forms.CheckBox
    Private WithEvents checkBoxSteeringAngle As System.Windows.Forms.CheckBox
    Private WithEvents checkBoxDrawFocalPoints As System.Windows.Forms.CheckBox
    Private WithEvents checkBoxDrawLevelLines As System.Windows.Forms.CheckBox
    Private WithEvents ColorLegendBox As System.Windows.Forms.GroupBox
    Private WithEvents Label26 As System.Windows.Forms.Label
    Private WithEvents textBoxMappingLowerLimit As System.Windows.Forms.TextBox
    Private WithEvents Label28 As System.Windows.Forms.Label
    Private WithEvents textBoxMappingUpperLimit As System.Windows.Forms.TextBox
    Private WithEvents Label29 As System.Windows.Forms.Label
    Private WithEvents ScaleLevelBox As System.Windows.Forms.GroupBox
    Private WithEvents comboBoxRange As System.Windows.Forms.ComboBox
    Private WithEvents comboBoxRoundUp As System.Windows.Forms.ComboBox
    Private WithEvents Label30 As System.Windows.Forms.Label
    Private WithEvents Label31 As System.Windows.Forms.Label
    Private WithEvents radioButtonScaleFixedRange As System.Windows.Forms.RadioButton
    Private WithEvents radioButtonScaleManually As System.Windows.Forms.RadioButton
    Private WithEvents radioButtonScaleAutomatically As System.Windows.Forms.RadioButton
    Private WithEvents textBoxLevelViewLowerLimit As System.Windows.Forms.TextBox
    Private WithEvents textBoxLevelViewUpperLimit As System.Windows.Forms.TextBox
    Private WithEvents Label32 As System.Windows.Forms.Label
    Private WithEvents Label33 As System.Windows.Forms.Label

    ''' <summary>
    ''' Metres-to-feet factor, for example 1.5 m * 3.28084 = 4.92 ft.
    ''' </summary>
    Dim m2ft As Single = 3.28084F

    Public Sub New(ByRef CommController As RCData.CommController)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call

        'set parameters for comm port lists, tabs, etc.--------------
        _CommController = CommController

        'get serial port names and print to user dialog
        SerialPortName.Items.Clear()
        ' Lists the ports present when the dialog is built. A port added later does not appear
        ' until the dialog is reopened. The list may be empty, and the order of the names is not
        ' guaranteed.
        SerialPortName.Items.AddRange(System.IO.Ports.SerialPort.GetPortNames)

    End Sub

    '------------------------------------------------------------------------------'
    '--These routines validate the numeric and IP-address entries on the Advanced tab--'

    Dim okPressed As Boolean = False

    ''' <summary>
    ''' Runs on every close, including Cancel and the title-bar close button, so a bad IP entry
    ''' keeps the dialog open until it is corrected.
    ''' </summary>
    Private Sub PreferencesMenu_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'This sub validates the IP address entries

        If IPstart.Text.EndsWith(".0") Or IPend.Text.EndsWith(".0") Then
            MsgBox("IP Addresses ending with .0 are invalid. Please start with .1 or above.")
            ' Setting e.Cancel keeps the form open. okPressed is cleared so the next close attempt
            ' saves only if OK sets it again.
            e.Cancel = True
            okPressed = False
            Exit Sub
        End If

        ' Without OK, nothing is copied back and the dialog's edits are discarded. Mono closes a
        ' modal form as soon as the OK button sets its DialogResult, before the button's Click
        ' handler sets okPressed, so the DialogResult counts as well.
        If okPressed Or DialogResult = Windows.Forms.DialogResult.OK Then
            CopyGUIToPrefs()

            ' This clears only this form's copy of the reference, even though the constructor
            ' takes it ByRef, so the caller's controller is untouched. After this, nothing later
            ' in this instance can use it.
            _CommController = Nothing

        End If

    End Sub

 End Class

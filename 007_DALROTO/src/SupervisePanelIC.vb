' Declares the designer-generated portion of a Windows Forms user control that shows the
' supervision state of several ICs. For each of IC 7 through 10 it holds a temperature readout
' with its degree label, an LED-toggle button, eight light labels, a test button and a status
' label. IC 7 through 9 each also get a status panel, an error label and a NumericUpDown. The
' control exposes public events a host can subscribe to: one test-click event per IC from 1 to 12,
' plus view-log, LED-toggle and dips-changed notifications.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SupervisePanelIC
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Container the Windows Forms designer uses for non-control components. It is separate from
    ''' the child controls declared below.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls with Handles clauses. Assigning a different
    ''' object to one of these fields moves those handlers to the new object, so replace controls
    ''' only through the field.
    ''' </summary>
    Friend WithEvents LabelTempDegIC10 As DALROTO.AntiAliasLabel
    Friend WithEvents ICTemperature10 As DALROTO.AntiAliasLabel
    Friend WithEvents ToggleLEDButtonIC10 As System.Windows.Forms.Button
    ''' <summary>
    ''' The eight light labels are declared out of numeric order (1, 3, 4, 2, 5…). Declaration order
    ''' does not matter, so the number in each name gives its position.
    ''' </summary>
    Friend WithEvents IC10Light1 As System.Windows.Forms.Label
    Friend WithEvents IC10Light3 As System.Windows.Forms.Label
    Friend WithEvents IC10Light4 As System.Windows.Forms.Label
    Friend WithEvents IC10Light2 As System.Windows.Forms.Label
    Friend WithEvents IC10Light5 As System.Windows.Forms.Label
    Friend WithEvents IC10Light6 As System.Windows.Forms.Label
    Friend WithEvents IC10Light7 As System.Windows.Forms.Label
    Friend WithEvents IC10Light8 As System.Windows.Forms.Label
    Friend WithEvents TestIC10Button As System.Windows.Forms.Button
    Friend WithEvents IC10StatusLabel As DALROTO.AntiAliasLabel
    Friend WithEvents ICStatusPanel9 As System.Windows.Forms.Panel
    Friend WithEvents IC9ErrorLabel As DALROTO.AntiAliasLabel
    ''' <summary>
    ''' Each NumericUpDown holds a per-IC numeric setting. Its Minimum, Maximum and Value decide
    ''' which numbers a user can enter.
    ''' </summary>
    Friend WithEvents Dip9 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelTempDegIC9 As DALROTO.AntiAliasLabel
    Friend WithEvents ICTemperature9 As DALROTO.AntiAliasLabel
    Friend WithEvents ToggleLEDButtonIC9 As System.Windows.Forms.Button
    Friend WithEvents IC9Light1 As System.Windows.Forms.Label
    Friend WithEvents IC9Light3 As System.Windows.Forms.Label
    Friend WithEvents IC9Light4 As System.Windows.Forms.Label
    Friend WithEvents IC9Light2 As System.Windows.Forms.Label
    Friend WithEvents IC9Light5 As System.Windows.Forms.Label
    Friend WithEvents IC9Light6 As System.Windows.Forms.Label
    Friend WithEvents IC9Light7 As System.Windows.Forms.Label
    Friend WithEvents IC9Light8 As System.Windows.Forms.Label
    Friend WithEvents TestIC9Button As System.Windows.Forms.Button
    Friend WithEvents IC9StatusLabel As DALROTO.AntiAliasLabel
    Friend WithEvents ICStatusPanel8 As System.Windows.Forms.Panel
    Friend WithEvents IC8ErrorLabel As DALROTO.AntiAliasLabel
    Friend WithEvents Dip8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LabelTempDegIC8 As DALROTO.AntiAliasLabel
    Friend WithEvents ICTemperature8 As DALROTO.AntiAliasLabel
    Friend WithEvents ToggleLEDButtonIC8 As System.Windows.Forms.Button
    Friend WithEvents IC8Light1 As System.Windows.Forms.Label
    Friend WithEvents IC8Light3 As System.Windows.Forms.Label
    Friend WithEvents IC8Light4 As System.Windows.Forms.Label
    Friend WithEvents IC8Light2 As System.Windows.Forms.Label
    Friend WithEvents IC8Light5 As System.Windows.Forms.Label
    Friend WithEvents IC8Light6 As System.Windows.Forms.Label
    Friend WithEvents IC8Light7 As System.Windows.Forms.Label
    Friend WithEvents IC8Light8 As System.Windows.Forms.Label
    Friend WithEvents TestIC8Button As System.Windows.Forms.Button
    Friend WithEvents IC8StatusLabel As DALROTO.AntiAliasLabel
    Friend WithEvents ICStatusPanel7 As System.Windows.Forms.Panel
    Friend WithEvents IC7ErrorLabel As DALROTO.AntiAliasLabel
    Friend WithEvents Dip7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ICTemperature7 As DALROTO.AntiAliasLabel
    Friend WithEvents LabelTempDegIC7 As DALROTO.AntiAliasLabel
    Friend WithEvents ToggleLEDButtonIC7 As System.Windows.Forms.Button
    Friend WithEvents IC7Light1 As System.Windows.Forms.Label
    Friend WithEvents IC7Light3 As System.Windows.Forms.Label
    Friend WithEvents IC7Light4 As System.Windows.Forms.Label
    Friend WithEvents IC7Light2 As System.Windows.Forms.Label
    Friend WithEvents IC7Light5 As System.Windows.Forms.Label
    Friend WithEvents IC7Light6 As System.Windows.Forms.Label
    Friend WithEvents IC7Light7 As System.Windows.Forms.Label
    Friend WithEvents IC7Light8 As System.Windows.Forms.Label
    Friend WithEvents TestIC7Button As System.Windows.Forms.Button
    Friend WithEvents IC7StatusLabel As DALROTO.AntiAliasLabel
    ''' <summary>
    ''' These two labels are not tied to an IC number, so they apply to the panel as a whole.
    ''' </summary>
    Friend WithEvents AESLockLabel As DALROTO.AntiAliasLabel
    Friend WithEvents AESLockStatus As DALROTO.AntiAliasLabel

    ''' <summary>
    ''' Each test event has its own delegate type. A subscriber therefore attaches to a specific
    ''' IC's event instead of one shared event, and only this class can raise them with RaiseEvent.
    ''' </summary>
    Public Event TestIC1Clicked As TestIC1ClickedEventHandler

    Public Event TestIC2Clicked As TestIC2ClickedEventHandler

    Public Event TestIC3Clicked As TestIC3ClickedEventHandler

    Public Event TestIC4Clicked As TestIC4ClickedEventHandler

    Public Event TestIC5Clicked As TestIC5ClickedEventHandler

    Public Event TestIC6Clicked As TestIC6ClickedEventHandler
    ''' <summary>
    ''' The test events run through IC 12, so subscribers can attach to any of the twelve IC
    ''' numbers.
    ''' </summary>
    Public Event TestIC7Clicked As TestIC7ClickedEventHandler
    Public Event TestIC8Clicked As TestIC8ClickedEventHandler
    Public Event TestIC9Clicked As TestIC9ClickedEventHandler
    Public Event TestIC10Clicked As TestIC10ClickedEventHandler
    Public Event TestIC11Clicked As TestIC11ClickedEventHandler
    Public Event TestIC12Clicked As TestIC12ClickedEventHandler

    Public Event ViewLogButtonClicked As ViewLogButtonClickedEventHandler

    ''' <summary>
    ''' Unlike the twelve per-IC test events, only a single LED-toggle event is declared. Any IC
    ''' identification must come through the arguments defined by its delegate type.
    ''' </summary>
    Public Event ToggleICLEDButtonClick As ToggleICLEDButtonClickEventHandler

    ''' <summary>
    ''' Declared as one event for all the NumericUpDown settings. Subscribers get its notification
    ''' through the delegate type named here.
    ''' </summary>
    Public Event DipsChanged As DipsChangedEventHandler
End Class

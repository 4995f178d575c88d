' Designer-generated form class that declares the controls of a preferences window as WithEvents
' fields, grouped by name into SNMP polling, offline, serial, fault relay, external communication,
' mapping and system tray settings. Because each control is declared WithEvents, event handlers
' can bind to it with Handles clauses instead of AddHandler calls. The class also holds a private
' communication controller reference and releases its component container when the form is
' disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PreferencesMenu
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' NumericUpDown fields hold a Decimal Value, which is limited to the control's Minimum and
    ''' Maximum, so callers must convert it before using it as a count or period.
    ''' </summary>
    Friend WithEvents Retries As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CheckGroupWarn As System.Windows.Forms.CheckBox
    Friend WithEvents SendTestEmail As System.Windows.Forms.Button
    Friend WithEvents ClearLogButton As System.Windows.Forms.Button
    Friend WithEvents CheckSignIn As System.Windows.Forms.CheckBox
    Friend WithEvents AdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents AdvancedSNMPBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents PollPeriod As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents PollingThreads As System.Windows.Forms.NumericUpDown
    Friend WithEvents BasicSNMPBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents OfflineBox As System.Windows.Forms.GroupBox
    Friend WithEvents MaxDeviceAge As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents MiscBox As System.Windows.Forms.GroupBox
    Friend WithEvents SerialBox As System.Windows.Forms.GroupBox
    Friend WithEvents SerialRefresh As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents FaultRelayBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' In WinForms, RadioButtons that share the same parent container are mutually exclusive, so
    ''' when both sit in one box, checking one unchecks the other.
    ''' </summary>
    Friend WithEvents RadioFaultOnOff As System.Windows.Forms.RadioButton
    Friend WithEvents RadioFaultOffOn As System.Windows.Forms.RadioButton
    Friend WithEvents ExternalCommBox As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' These are CheckBoxes rather than RadioButtons, so the serial port and the socket can both be
    ''' enabled at once, or neither.
    ''' </summary>
    Friend WithEvents CheckUseSerialPort As System.Windows.Forms.CheckBox
    Friend WithEvents CheckUseSocket As System.Windows.Forms.CheckBox
    Friend WithEvents SocketSettingsBox As System.Windows.Forms.GroupBox
    Friend WithEvents SerialPortSettingsBox As System.Windows.Forms.GroupBox
    Friend WithEvents SocketPortNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' The serial settings use ComboBoxes, so each value is read from SelectedItem or Text, and
    ''' either one may be empty when nothing has been chosen.
    ''' </summary>
    Friend WithEvents SerialPortName As System.Windows.Forms.ComboBox
    Friend WithEvents SerialStopBits As System.Windows.Forms.ComboBox
    Friend WithEvents SerialDataBits As System.Windows.Forms.ComboBox
    Friend WithEvents SerialParity As System.Windows.Forms.ComboBox
    Friend WithEvents SerialBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents IconyxTab As System.Windows.Forms.TabPage
    Friend WithEvents MappingBox As System.Windows.Forms.GroupBox
    Friend WithEvents EarHeightBox As System.Windows.Forms.GroupBox
    Friend WithEvents CheckMinimizeToSysTray As System.Windows.Forms.CheckBox
    Friend WithEvents CheckUseSysTray As System.Windows.Forms.CheckBox
    Friend WithEvents DefaultIPButton As System.Windows.Forms.Button
    Friend WithEvents CheckBeamWarnDisable As System.Windows.Forms.CheckBox
    Friend WithEvents CheckAllowTests As System.Windows.Forms.CheckBox
    Friend WithEvents CheckEnableAutoEQ As System.Windows.Forms.CheckBox

	''' <summary>
	''' The field is Private and not WithEvents, so only members of this class can reach it, and no
	''' Handles clause can bind to its events.
	''' </summary>
	Private _CommController As RCData.CommController

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container can be Nothing when the form holds no designer components that
        ' need disposal. When disposing is False, the call comes from the finalizer, so managed
        ' objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, even when components is Nothing, so the form's handle and
        ' child controls are still released.
        MyBase.Dispose(disposing)
    End Sub
End Class

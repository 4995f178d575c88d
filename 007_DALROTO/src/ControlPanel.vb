' Partial half of a Windows Forms user control that declares its child input controls and the
' public events a hosting form can subscribe to. The control fields are declared WithEvents, so
' handler methods elsewhere in the class can attach to them with Handles clauses. Dispose releases
' the designer's component container before the base control tears itself down. Each public event
' is typed by its own named delegate, and subscribers must match that delegate's signature.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class ControlPanel
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally ensures the base class still releases its window handle and child controls
        ' even if disposing the component container throws.
        Try
            ' The container is touched only on an explicit Dispose call, not from finalization,
            ' and it is skipped when the designer never created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Dispose must run last, after components owned by this control are gone, so
            ' that the control's own teardown always happens.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these are WithEvents fields, assigning a new control to one detaches Handles-clause
    ''' handlers from the old instance and attaches them to the new one. Friend access lets other
    ''' code in the same assembly reach the controls directly.
    ''' </summary>
    Friend WithEvents BndwPEQ4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents HighPassCheck As System.Windows.Forms.CheckBox
    Friend WithEvents GainPEQ4 As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' The label type comes from the project's own namespace rather than Windows Forms, so the
    ''' designer needs that type to build before it can load the layout.
    ''' </summary>
    Friend WithEvents AntiAliasLabel25 As DALROTO.AntiAliasLabel
    Friend WithEvents FreqPEQ5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents EQ7Check As System.Windows.Forms.CheckBox
    Friend WithEvents BndwPEQ5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GainPEQ5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqPEQ6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents AntiAliasLabel24 As DALROTO.AntiAliasLabel
    Friend WithEvents BndwPEQ6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GainPEQ6 As System.Windows.Forms.NumericUpDown
    Friend WithEvents EQ6Check As System.Windows.Forms.CheckBox
    Friend WithEvents FreqPEQ7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents AntiAliasLabel23 As DALROTO.AntiAliasLabel
    Friend WithEvents BndwPEQ7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents EQ5Check As System.Windows.Forms.CheckBox
    Friend WithEvents GainPEQ7 As System.Windows.Forms.NumericUpDown
    Friend WithEvents EQ1Check As System.Windows.Forms.CheckBox
    Friend WithEvents GainPEQ8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqPEQ8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents EQ2Check As System.Windows.Forms.CheckBox
    Friend WithEvents EQ4Check As System.Windows.Forms.CheckBox
    Friend WithEvents BndwPEQ8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents EQ3Check As System.Windows.Forms.CheckBox
    Friend WithEvents ControlSeperator4 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The load and save actions each have their own NumericUpDown field, so the value chosen for
    ''' loading is independent of the value chosen for saving.
    ''' </summary>
    Friend WithEvents LoadPresetUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents LoadPresetButton As System.Windows.Forms.Button
    Friend WithEvents SavePresetButton As System.Windows.Forms.Button
    Friend WithEvents SavePresetUpDown As System.Windows.Forms.NumericUpDown

    ''' <summary>
    ''' Raising an event with RaiseEvent when no handler is attached does nothing, so the control
    ''' works on its own without a subscribed host.
    ''' </summary>
    Public Event EQBypassClick As EQBypassClickEventHandler
    Public Event GainPEQValueChanged As GainPEQValueChangedEventHandler
    Public Event FreqPEQValueChanged As FreqPEQValueChangedEventHandler
    Public Event BndwPEQValueChanged As BndwPEQValueChangedEventHandler

    ''' <summary>
    ''' Shelf and pass filter events are split into gain or frequency, type, slope and bypass
    ''' notifications, so a host can react to one parameter without decoding a combined change.
    ''' </summary>
    Public Event HighShelfGainChanged As HighShelfGainChangedEventHandler
    Public Event HighShelfFreqChanged As HighShelfFreqChangedEventHandler
    Public Event HighShelfBypassClick As HighShelfBypassClickEventHandler
    Public Event LowShelfGainChanged As LowShelfGainChangedEventHandler
    Public Event LowShelfFreqChanged As LowShelfFreqChangedEventHandler
    Public Event LowShelfBypassClick As LowShelfBypassClickEventHandler
    Public Event HighPassTypeChanged As HighPassTypeChangedEventHandler
    Public Event HighPassSlopeChanged As HighPassSlopeChangedEventHandler
    Public Event HighPassFreqChanged As HighPassFreqChangedEventHandler
    Public Event HighPassBypassClick As HighPassBypassClickEventHandler
    Public Event LowPassTypeChanged As LowPassTypeChangedEventHandler
    Public Event LowPassSlopeChanged As LowPassSlopeChangedEventHandler
    Public Event LowPassFreqChanged As LowPassFreqChangedEventHandler
    Public Event LowPassBypassClick As LowPassBypassClickEventHandler

    Public Event BypassAllFiltersButtonClick As BypassAllFiltersButtonClickEventHandler
    Public Event BypassCompressorButtonClick As BypassCompressorButtonClickEventHandler
    Public Event ThresholdUpDownValueChanged As ThresholdUpDownValueChangedEventHandler
    Public Event RatioUpDownValueChanged As RatioUpDownValueChangedEventHandler
    Public Event AttackUpDownValueChanged As AttackUpDownValueChangedEventHandler
    Public Event ReleaseUpDownValueChanged As ReleaseUpDownValueChangedEventHandler
    Public Event SoftUpDownValueChanged As SoftUpDownValueChangedEventHandler
    Public Event MakeUpGainUpDownValueChanged As MakeUpGainUpDownValueChangedEventHandler
    ''' <summary>
    ''' The make-up gain has separate events for the up-down control and the slider, so a host that
    ''' keeps them in step must take care not to loop between the two.
    ''' </summary>
    Public Event MakeUpGainSliderValueChanged As MakeUpGainSliderValueChangedEventHandler

    Public Event DelaySliderValueChanged As DelaySliderValueChangedEventHandler

    Public Event DelayUpDownValueChanged As DelayUpDownValueChangedEventHandler

    ''' <summary>
    ''' These event names keep the underscore style of designer-generated handlers, and subscribers
    ''' must use the names exactly as declared.
    ''' </summary>
    Public Event DuckerOnOffCheck_Changed As DuckerOnOffCheck_ChangedEventHandler
    Public Event DuckerAttack_Changed As DuckerAttack_ChangedEventHandler
    Public Event DuckerHold_Changed As DuckerHold_ChangedEventHandler
    Public Event DuckerRelease_Changed As DuckerRelease_ChangedEventHandler
    Public Event DuckerThreshold_Changed As DuckerThreshold_ChangedEventHandler

    ''' <summary>
    ''' These checkbox events are distinct from the bypass-click events above, so a host may get
    ''' both kinds of notice for the same filter.
    ''' </summary>
    Public Event CompressorCheck_Changed As CompressorCheck_ChangedEventHandler
    Public Event HighPassCheck_Changed As HighPassCheck_ChangedEventHandler
    Public Event LowPassCheck_Changed As LowPassCheck_ChangedEventHandler
    Public Event HighShelfCheck_Changed As HighShelfCheck_ChangedEventHandler
    Public Event LowShelfCheck_Changed As LowShelfCheck_ChangedEventHandler
    Public Event EQCheck_Changed As EQCheck_ChangedEventHandler

    Public Event BeamButton_Clicked As BeamButton_ClickedEventHandler
    Public Event LoadPresetButton_Clicked As LoadPresetButton_ClickedEventHandler
    Public Event SavePresetButton_Clicked As SavePresetButton_ClickedEventHandler

    Public Event LockButtonsButton_Clicked As LockButtonsButton_ClickedEventHandler
    Public Event SevenSegButton_Clicked As SevenSegButton_ClickedEventHandler

End Class

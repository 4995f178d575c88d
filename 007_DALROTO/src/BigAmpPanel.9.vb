Partial Class BigAmpPanel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The HF, MF and LF limiter sets below share one shape: attack, release, limit and soft knee
    ''' pass a Double, but ratio passes an Integer, so a fractional ratio cannot travel through
    ''' these events.
    ''' </summary>
    Public Delegate Sub HFPeakAttackTimeChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFPeakBypassChangedEventHandler(ByVal Bypass As Boolean)
    Public Delegate Sub HFPeakLimitChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HFPeakRatioChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HFPeakReleaseTimeChangedEventHandler(ByVal NewValue As Double)
    ''' <summary>
    ''' SetNewLimit carries no value, so a handler has to read the new limit from the panel or from
    ''' its own state.
    ''' </summary>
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
    Public Delegate Sub HighPassCheck_ChangedEventHandler(ByVal Checked As Boolean)
    ''' <summary>
    ''' Frequencies and slopes travel as whole numbers, so a Double from a control must be converted
    ''' to Integer first. Visual Basic rounds half to even, so 62.5 becomes 62.
    ''' </summary>
    Public Delegate Sub HighPassFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HighPassSlopeChangedEventHandler(ByVal NewValue As Integer)
    ''' <summary>
    ''' The filter type arrives as text, so handlers match on string values. A renamed list entry
    ''' changes what they receive without any compile error.
    ''' </summary>
    Public Delegate Sub HighPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub HighShelfBypassClickEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub HighShelfCheck_ChangedEventHandler(ByVal Checked As Boolean)
    Public Delegate Sub HighShelfFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HighShelfGainChangedEventHandler(ByVal NewValue As Double)
    ''' <summary>
    ''' This delegate and the other (sender, e) delegates have the same shape as
    ''' System.EventHandler, so a method written for a standard control event fits them unchanged.
    ''' </summary>
    Public Delegate Sub IOPageEnterEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub IOPageLeaveEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub ImportPresetsFromFileClickedEventHandler()
    Public Delegate Sub InputCheck_ChangedEventHandler(ByVal Checked As Boolean)
    Public Delegate Sub InputGainInvertEventHandler(ByVal InvertOn As Boolean)
    Public Delegate Sub LFDelayChangedEventHandler(ByVal NewValue As Double)
    ''' <summary>
    ''' The EQ events add EQNum to say which band changed. A single handler can serve every band, so
    ''' it must route by EQNum rather than assume one band.
    ''' </summary>
    Public Delegate Sub LFEQBandwidthChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    Public Delegate Sub LFEQFrequencyChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Integer)
    Public Delegate Sub LFEQGainChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)
    ''' <summary>
    ''' The excursion events have no band number, so each section exposes only one excursion filter
    ''' through them.
    ''' </summary>
    Public Delegate Sub LFExcursionBandwidthChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFExcursionFrequencyChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LFExcursionGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub LFGainInvertEventHandler(ByVal Inverted As Boolean)
    Public Delegate Sub LFHighPassBypassClickedEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub LFHighPassFreqChangedEventHandler(ByVal NewFreq As Integer)
    Public Delegate Sub LFHighPassSlopeChangedEventHandler(ByVal NewSlope As Integer)
    Public Delegate Sub LFHighPassTypeChangedEventHandler(ByVal NewType As String)
    ''' <summary>
    ''' In these signatures only LF has a limiter low-pass and only MF has a limiter high-pass. HF
    ''' has neither.
    ''' </summary>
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
    Public Delegate Sub ListenToMeClickedEventHandler(ByVal Listen As Boolean)
    Public Delegate Sub ListenerCheck_ChangedEventHandler(ByVal MakeMeListener As Boolean)
    Public Delegate Sub ListenerGain_ChangedEventHandler(ByVal NewGain As Double)
    Public Delegate Sub LoadPresetButton_ClickedEventHandler()
    Public Delegate Sub LocationTextTextChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub LockButtonsButton_ClickedEventHandler(ByVal LockButtons As Boolean)
    Public Delegate Sub LowPassBypassClickEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub LowPassCheck_ChangedEventHandler(ByVal Checked As Boolean)
    Public Delegate Sub LowPassFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LowPassSlopeChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LowPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub LowShelfBypassClickEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub LowShelfCheck_ChangedEventHandler(ByVal Checked As Boolean)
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
    ''' <summary>
    ''' A single Boolean picks the meter type, so only two meter types can be signalled.
    ''' </summary>
    Public Delegate Sub MeterTypeSwitchedEventHandler(ByVal VoltsOn As Boolean)
    Public Delegate Sub MouseDownEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseMoveEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub MouseUpEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Delegate Sub Mute1ButtonClickEventHandler(ByVal Mute1On As Boolean)
    Public Delegate Sub Mute2ButtonClickEventHandler(ByVal Mute2On As Boolean)
    Public Delegate Sub Mute3ButtonClickEventHandler(ByVal Mute3On As Boolean)
    Public Delegate Sub MuteallButtonClickEventHandler(ByVal MuteAllOn As Boolean)
    Public Delegate Sub NameTextTextChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' The Rx and Tx connection events each pass three Integers. A swapped pair of arguments still
    ''' compiles, so the order must be kept the same where the event is raised and where it is
    ''' handled.
    ''' </summary>
    Public Delegate Sub NewCNIOConnectionRxEventHandler(ByVal InNum As Integer, ByVal RxNum As Integer, ByVal ChNum As Integer)
    Public Delegate Sub NewCNIOConnectionTxEventHandler(ByVal OutNum As Integer, ByVal TxNum As Integer, ByVal ChNum As Integer)
    ''' <summary>
    ''' ObjectDirty carries no detail, so a listener cannot tell from the event which setting
    ''' changed.
    ''' </summary>
    Public Delegate Sub ObjectDirtyEventHandler()

    ''' <summary>
    ''' The values are fixed explicitly, so each mode keeps its number if the members are reordered.
    ''' The enum is Private, so only BigAmpPanel can use it.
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
    ''' <summary>
    ''' PresetNum is a Byte, which limits preset numbers to 0 to 255. Converting 256 to Byte throws
    ''' OverflowException unless overflow checks are turned off.
    ''' </summary>
    Public Delegate Sub PresetDescriptionChangedEventHandler(ByVal PresetNum As Byte, ByVal newDescription As String)
    Public Delegate Sub PriorityInputChangedEventHandler(ByVal NewInput As Integer)
    Public Delegate Sub PullBinButtonClickEventHandler()
    ''' <summary>
    ''' This ratio passes a Double, unlike the Integer ratio of the per-band limiter events.
    ''' </summary>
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
    Public Delegate Sub TestHFClickedEventHandler()
    Public Delegate Sub TestIC1ClickedEventHandler()
    Public Delegate Sub TestIC2ClickedEventHandler()
    Public Delegate Sub TestIC3ClickedEventHandler()
    Public Delegate Sub TestIC4ClickedEventHandler()
    Public Delegate Sub TestIC5ClickedEventHandler()
    Public Delegate Sub TestIC6ClickedEventHandler()
    Public Delegate Sub TestLFClickedEventHandler()
    Public Delegate Sub TestMFClickedEventHandler()
    ''' <summary>
    ''' TestTone passes the on state, but the Pink, Sine and Test click events pass nothing, so
    ''' their handlers must work out the current state themselves.
    ''' </summary>
    Public Delegate Sub TestToneClickEventHandler(ByVal ToneOn As Boolean)
    Public Delegate Sub TestToneFreqUpDownValueChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub TestToneLevelUpDownValueChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Delegate Sub ThresholdUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub ToggleLEDButtonClickEventHandler(ByVal LEDOn As Boolean)
    ''' <summary>
    ''' Column is a Byte, which limits it to 0 to 255. It comes before the LED state, unlike the
    ''' column-less ToggleLEDButtonClick.
    ''' </summary>
    Public Delegate Sub ToggleLEDButtonClickICEventHandler(ByVal column As Byte, ByVal LEDOn As Boolean)
    Public Delegate Sub saveToDSPButtonClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
End Class

'Class that add BigAmpPanel custom events.
Partial Public Class BigAmpPanel
    Inherits System.Windows.Forms.UserControl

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
        ' The control is marked before the event goes up. RaiseEvent calls the host's handlers
        ' synchronously, so they run after the mark. If a handler throws, the mark stays set.
        Dirty(_CrossoverPanel.HFDelay)
        ' NewValue is forwarded as received, not read back from the control. When no handler is
        ' attached, RaiseEvent does nothing.
        RaiseEvent HFDelayChanged(NewValue)
    End Sub
    'LF Excursion
    '''<summary>Handles LFExcursionBandwidthChanged (EngineeringPanel.LFExcursionBandwidthChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFExcursionBandwidthChanged</param>
    Private Sub LFExcursionBandwidth_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFExcursionBandwidthChanged
        ' Excursion bandwidth changes are marked and then forwarded, in the same order as the
        ' other handlers.
        Dirty(_EngineeringPanel.LFExcursionBandwidth)
        RaiseEvent LFExcursionBandwidthChanged(NewValue)
    End Sub
    '''<summary>Handles LFExcursionFrequencyChanged (EngineeringPanel.LFExcursionFrequencyChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFExcursionFrequencyChanged</param>
    Private Sub LFExcursionFrequency_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.LFExcursionFrequencyChanged
        ' Excursion frequency is an Integer, while bandwidth and gain are Doubles. Each event's
        ' handler signature follows its own type.
        Dirty(_EngineeringPanel.LFExcursionFrequency)
        RaiseEvent LFExcursionFrequencyChanged(NewValue)
    End Sub
    '''<summary>Handles LFExcursionGainChanged (EngineeringPanel.LFExcursionGainChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFExcursionGainChanged</param>
    Private Sub LFExcursionGain_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFExcursionGainChanged
        Dirty(_EngineeringPanel.LFExcursionGain)
        RaiseEvent LFExcursionGainChanged(NewValue)
    End Sub
    'LF Thermal Limiter
    '''<summary>Handles LFThermalBypassChanged (EngineeringPanel.LFThermalBypassClicked)</summary>
    '''<param name="Bypass">True if thermal is bypassed.</param>
    Private Sub LFThermalBypass_Changed(ByVal Bypass As Boolean) Handles _EngineeringPanel.LFThermalBypassClicked
        ' The bypass flag is passed straight up, with True meaning the thermal limiter is
        ' bypassed.
        RaiseEvent LFThermalBypassChanged(Bypass)
    End Sub
    '''<summary>Handles LFThermalLimitSetNewButton_Clicked (EngineeringPanel.LFThermalSetNewLimit)</summary>
    Private Sub LFThermalLimitSetNewButton_Clicked() Handles _EngineeringPanel.LFThermalSetNewLimit
        ' A click carries no value, so the button itself is what gets marked as changed.
        Dirty(_EngineeringPanel.LFThermalSetNewButton)
        ' The event has no arguments. A handler learns only that the click happened and must get
        ' the new limit by other means.
        RaiseEvent LFThermalSetNewLimit()
    End Sub
    '''<summary>Handles LFThermalLimitChanged (EngineeringPanel.LFThermalLimitChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFThermalLimitChanged</param>
    Private Sub LFThermalLimitVariables_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFThermalLimitChanged
        ' The limit is a Double and is forwarded without rounding.
        Dirty(_EngineeringPanel.LFThermalLimit)
        RaiseEvent LFThermalLimitChanged(NewValue)
    End Sub
    '''<summary>Handles LFThermalRatioChanged (EngineeringPanel.LFThermalRatioChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFThermalRatioChanged</param>
    Private Sub LFThermalRatio_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.LFThermalRatioChanged
        ' The ratio arrives as an Integer and goes up as an Integer. Its handlers must match that
        ' type, not Double.
        Dirty(_EngineeringPanel.LFThermalRatio)
        RaiseEvent LFThermalRatioChanged(NewValue)
    End Sub
    '''<summary>Handles LFThermalAttackTimeChanged (EngineeringPanel.LFThermalAttackTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFThermalAttackTimeChanged</param>
    Private Sub LFThermalAttackTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFThermalAttackTimeChanged
        ' Attack time is a Double. It is forwarded in whatever unit the engineering panel sends.
        Dirty(_EngineeringPanel.LFThermalAttackTime)
        RaiseEvent LFThermalAttackTimeChanged(NewValue)
    End Sub
    '''<summary>Handles LFThermalReleaseTimeChanged (EngineeringPanel.LFThermalReleaseTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFThermalReleaseTimeChanged</param>
    Private Sub LFThermalReleaseTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFThermalReleaseTimeChanged
        Dirty(_EngineeringPanel.LFThermalReleaseTime)
        RaiseEvent LFThermalReleaseTimeChanged(NewValue)
    End Sub
    '''<summary>Handles LFThermalSoftKneeChanged (EngineeringPanel.LFThermalSoftKneeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFThermalSoftKneeChanged</param>
    Private Sub LFThermalSoftKnee_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFThermalSoftKneeChanged
        Dirty(_EngineeringPanel.LFThermalSoftKnee)
        RaiseEvent LFThermalSoftKneeChanged(NewValue)
    End Sub
    'LF Peak Limiter
    '''<summary>Handles LFPeakBypassChanged (EngineeringPanel.LFPeakBypassClicked)</summary>
    '''<param name="Bypass">True if peak is bypassed.</param>
    Private Sub LFPeakBypass_Changed(ByVal Bypass As Boolean) Handles _EngineeringPanel.LFPeakBypassClicked
        ' The bypass flag is passed straight up, with True meaning the peak limiter is bypassed.
        RaiseEvent LFPeakBypassChanged(Bypass)
    End Sub
    '''<summary>Handles LFPeakLimitSetNewButton_Clicked (EngineeringPanel.LFPeakSetNewLimit)</summary>
    Private Sub LFPeakLimitSetNewButton_Clicked() Handles _EngineeringPanel.LFPeakSetNewLimit
        ' As with the thermal limiter, the Set New button is the control that gets marked, because
        ' the click carries no value.
        Dirty(_EngineeringPanel.LFPeakSetNewButton)
        ' The event has no arguments, so listeners get the click and nothing else.
        RaiseEvent LFPeakSetNewLimit()
    End Sub
    '''<summary>Handles LFPeakLimitChanged (EngineeringPanel.LFPeakLimitChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFPeakLimitChanged</param>
    Private Sub LFPeakLimitVariables_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFPeakLimitChanged
        Dirty(_EngineeringPanel.LFPeakLimit)
        RaiseEvent LFPeakLimitChanged(NewValue)
    End Sub
    '''<summary>Handles LFPeakRatioChanged (EngineeringPanel.LFPeakRatioChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFPeakRatioChanged</param>
    Private Sub LFPeakRatio_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.LFPeakRatioChanged
        ' The peak ratio is an Integer, the same as the thermal ratio.
        Dirty(_EngineeringPanel.LFPeakRatio)
        RaiseEvent LFPeakRatioChanged(NewValue)
    End Sub
    '''<summary>Handles LFPeakAttackTimeChanged (EngineeringPanel.LFPeakAttackTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFPeakAttackTimeChanged</param>
    Private Sub LFPeakAttackTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFPeakAttackTimeChanged
        Dirty(_EngineeringPanel.LFPeakAttackTime)
        RaiseEvent LFPeakAttackTimeChanged(NewValue)
    End Sub
    '''<summary>Handles LFPeakReleaseTimeChanged (EngineeringPanel.LFPeakReleaseTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFPeakReleaseTimeChanged</param>
    Private Sub LFPeakReleaseTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFPeakReleaseTimeChanged
        Dirty(_EngineeringPanel.LFPeakReleaseTime)
        RaiseEvent LFPeakReleaseTimeChanged(NewValue)
    End Sub
    '''<summary>Handles LFPeakSoftKneeChanged (EngineeringPanel.LFPeakSoftKneeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to LFPeakSoftKneeChanged</param>
    Private Sub LFPeakSoftKnee_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.LFPeakSoftKneeChanged
        Dirty(_EngineeringPanel.LFPeakSoftKnee)
        RaiseEvent LFPeakSoftKneeChanged(NewValue)
    End Sub
    'LF Limiter LowPass Filter
    '''<summary>Handles LFLimiterLowPassTypeChanged  (EngineeringPanel.LFLowPassTypeChanged)</summary>
    '''<param name="NewType">The new value that is passed to LFLimiterLowPassTypeChanged</param>
    Private Sub LFLowPass_TypeChanged(ByVal NewType As String) Handles _EngineeringPanel.LFLowPassTypeChanged
        ' The type name goes up as a String with no check against a list of allowed types. An
        ' empty string is forwarded the same way as any other.
        Dirty(_EngineeringPanel.LFLowPassType)
        RaiseEvent LFLimiterLowPassTypeChanged(NewType)
    End Sub
    '''<summary>Handles LFLimiterLowPassSlopeChanged  (EngineeringPanel.LFLowPassSlopeChanged)</summary>
    '''<param name="NewSlope">The new value that is passed to LFLimiterLowPassSlopeChanged</param>
    Private Sub LFLowPass_SlopeChanged(ByVal NewSlope As Integer) Handles _EngineeringPanel.LFLowPassSlopeChanged
        ' The slope is an Integer and is forwarded unchanged.
        Dirty(_EngineeringPanel.LFLowPassSlope)
        RaiseEvent LFLimiterLowPassSlopeChanged(NewSlope)
    End Sub
    '''<summary>Raises LFLimiterLowPassFrequencyChanged when the LF Limiter LowPass Filter Frequency changes</summary>
    '''<param name="NewFreq">The new value that is passed to LFLimiterLowPassFrequencyChanged</param>
    Private Sub LFLowPass_FreqChanged(ByVal NewFreq As String)
        ' This marking runs before the conversion below. If NewFreq cannot be converted, the
        ' control is still marked unsaved even though the host never hears of the change.
        Dirty(_EngineeringPanel.LFLowPassFreq)
        ' CInt rounds half to even, so "250.5" becomes 250 and "251.5" becomes 252. An empty or
        ' non-numeric string throws InvalidCastException, and no event is raised.
        RaiseEvent LFLimiterLowPassFrequencyChanged(CInt(NewFreq))
    End Sub
    '''<summary>Raises LFLimiterLowPassBypassClicked when the LF Limiter LowPass Filter bypass changes</summary>
    '''<param name="NewBypass">The new value that is passed to LFLimiterLowPassBypassClicked</param>
    Private Sub LFLowPass_BypassChanged(ByVal NewBypass As String)
        ' The marking happens before CBool runs, so a string that fails to convert still leaves
        ' this control marked unsaved.
        Dirty(_EngineeringPanel.LFLowPassBypass)
        ' CBool accepts "True" or "False" in any letter case. It also accepts numeric text, where
        ' "0" gives False and any other number, such as "1" or "-1", gives True. Empty or other
        ' text throws InvalidCastException after the control is already marked.
        RaiseEvent LFLimiterLowPassBypassClicked(CBool(NewBypass))
    End Sub

    'MF Excursion
    '''<summary>Handles MFExcursionBandwidthChanged (EngineeringPanel.MFExcursionBandwidthChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFExcursionBandwidthChanged</param>
    Private Sub MFExcursionBandwidth_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFExcursionBandwidthChanged
        ' The MF excursion handlers follow the LF ones, each marking its own MF control before
        ' raising the MF event.
        Dirty(_EngineeringPanel.MFExcursionBandwidth)
        RaiseEvent MFExcursionBandwidthChanged(NewValue)
    End Sub
    '''<summary>Handles MFExcursionFrequencyChanged (EngineeringPanel.MFExcursionFrequencyChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFExcursionFrequencyChanged</param>
    Private Sub MFExcursionFrequency_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.MFExcursionFrequencyChanged
        ' The MF excursion frequency is an Integer, the same as its LF counterpart.
        Dirty(_EngineeringPanel.MFExcursionFrequency)
        RaiseEvent MFExcursionFrequencyChanged(NewValue)
    End Sub
    '''<summary>Handles MFExcursionGainChanged (EngineeringPanel.MFExcursionGainChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFExcursionGainChanged</param>
    Private Sub MFExcursionGain_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFExcursionGainChanged
        Dirty(_EngineeringPanel.MFExcursionGain)
        RaiseEvent MFExcursionGainChanged(NewValue)
    End Sub
    'MF Thermal Limiter
    '''<summary>Handles MFThermalBypassChanged (EngineeringPanel.MFThermalBypassClicked)</summary>
    '''<param name="Bypass">True if thermal is bypassed.</param>
    Private Sub MFThermalBypass_Changed(ByVal Bypass As Boolean) Handles _EngineeringPanel.MFThermalBypassClicked
        ' The MF thermal bypass flag is passed straight up, with True meaning bypassed.
        RaiseEvent MFThermalBypassChanged(Bypass)
    End Sub
    '''<summary>Handles MFThermalLimitSetNewButton_Clicked (EngineeringPanel.MFThermalSetNewLimit)</summary>
    Private Sub MFThermalLimitSetNewButton_Clicked() Handles _EngineeringPanel.MFThermalSetNewLimit
        ' The MF thermal Set New button is marked for the same reason as on the LF side: a click
        ' has no value to mark.
        Dirty(_EngineeringPanel.MFThermalSetNewButton)
        ' The event carries no data.
        RaiseEvent MFThermalSetNewLimit()
    End Sub
    '''<summary>Handles MFThermalLimitChanged (EngineeringPanel.MFThermalLimitChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFThermalLimitChanged</param>
    Private Sub MFThermalLimitVariables_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFThermalLimitChanged
        Dirty(_EngineeringPanel.MFThermalLimit)
        RaiseEvent MFThermalLimitChanged(NewValue)
    End Sub
    '''<summary>Handles MFThermalRatioChanged (EngineeringPanel.MFThermalRatioChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFThermalRatioChanged</param>
    Private Sub MFThermalRatio_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.MFThermalRatioChanged
        ' The MF thermal ratio is an Integer.
        Dirty(_EngineeringPanel.MFThermalRatio)
        RaiseEvent MFThermalRatioChanged(NewValue)
    End Sub
    '''<summary>Handles MFThermalAttackTimeChanged (EngineeringPanel.MFThermalAttackTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFThermalAttackTimeChanged</param>
    Private Sub MFThermalAttackTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFThermalAttackTimeChanged
        Dirty(_EngineeringPanel.MFThermalAttackTime)
        RaiseEvent MFThermalAttackTimeChanged(NewValue)
    End Sub
    '''<summary>Handles MFThermalReleaseTimeChanged (EngineeringPanel.MFThermalReleaseTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFThermalReleaseTimeChanged</param>
    Private Sub MFThermalReleaseTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFThermalReleaseTimeChanged
        Dirty(_EngineeringPanel.MFThermalReleaseTime)
        RaiseEvent MFThermalReleaseTimeChanged(NewValue)
    End Sub
    '''<summary>Handles MFThermalSoftKneeChanged (EngineeringPanel.MFThermalSoftKneeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFThermalSoftKneeChanged</param>
    Private Sub MFThermalSoftKnee_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFThermalSoftKneeChanged
        Dirty(_EngineeringPanel.MFThermalSoftKnee)
        RaiseEvent MFThermalSoftKneeChanged(NewValue)
    End Sub
    'MF Peak Limiter
    '''<summary>Handles MFPeakBypassChanged (EngineeringPanel.MFPeakBypassClicked)</summary>
    '''<param name="Bypass">True if peak is bypassed.</param>
    Private Sub MFPeakBypass_Changed(ByVal Bypass As Boolean) Handles _EngineeringPanel.MFPeakBypassClicked
        ' The MF peak bypass flag is forwarded as received, with True meaning bypassed.
        RaiseEvent MFPeakBypassChanged(Bypass)
    End Sub
    '''<summary>Handles MFPeakLimitSetNewButton_Clicked (EngineeringPanel.MFPeakSetNewLimit)</summary>
    Private Sub MFPeakLimitSetNewButton_Clicked() Handles _EngineeringPanel.MFPeakSetNewLimit
        ' The MF peak Set New button is marked because its click has no value of its own.
        Dirty(_EngineeringPanel.MFPeakSetNewButton)
        ' Listeners get only the click.
        RaiseEvent MFPeakSetNewLimit()
    End Sub
    '''<summary>Handles MFPeakLimitChanged (EngineeringPanel.MFPeakLimitChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFPeakLimitChanged</param>
    Private Sub MFPeakLimitVariables_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFPeakLimitChanged
        Dirty(_EngineeringPanel.MFPeakLimit)
        RaiseEvent MFPeakLimitChanged(NewValue)
    End Sub
    '''<summary>Handles MFPeakRatioChanged (EngineeringPanel.MFPeakRatioChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFPeakRatioChanged</param>
    Private Sub MFPeakRatio_ValueChanged(ByVal NewValue As Integer) Handles _EngineeringPanel.MFPeakRatioChanged
        ' The MF peak ratio stays an Integer on the way up.
        Dirty(_EngineeringPanel.MFPeakRatio)
        RaiseEvent MFPeakRatioChanged(NewValue)
    End Sub
    '''<summary>Handles MFPeakAttackTimeChanged (EngineeringPanel.MFPeakAttackTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFPeakAttackTimeChanged</param>
    Private Sub MFPeakAttackTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFPeakAttackTimeChanged
        ' The MF peak attack time is a Double and is forwarded unchanged.
        Dirty(_EngineeringPanel.MFPeakAttackTime)
        RaiseEvent MFPeakAttackTimeChanged(NewValue)
    End Sub
    '''<summary>Handles MFPeakReleaseTimeChanged (EngineeringPanel.MFPeakReleaseTimeChanged)</summary>
    '''<param name="NewValue">The new value that is passed to MFPeakReleaseTimeChanged</param>
    Private Sub MFPeakReleaseTime_ValueChanged(ByVal NewValue As Double) Handles _EngineeringPanel.MFPeakReleaseTimeChanged
        Dirty(_EngineeringPanel.MFPeakReleaseTime)
        ' RaiseEvent does nothing when no handler is attached, but the control was already marked
        ' on the line above.
        RaiseEvent MFPeakReleaseTimeChanged(NewValue)
    End Sub
End Class

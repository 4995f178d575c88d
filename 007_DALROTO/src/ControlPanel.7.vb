' Declares delegate signatures for a partial UserControl, one per kind of change the panel can
' report: frequencies, slopes, filter types, gains, check and bypass toggles, preset buttons and
' up-down values. Each delegate fixes what a handler receives, whether an Integer, String, Double,
' Boolean or nothing.
Partial Public Class ControlPanel
    Inherits System.Windows.Forms.UserControl

#Region " Events "

    ''' <summary>
    ''' Frequency changes arrive as whole-number Integers, so handlers never see fractional values.
    ''' </summary>
    Public Delegate Sub HighPassFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub HighShelfFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LowShelfFreqChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LowPassFreqChangedEventHandler(ByVal NewValue As Integer)

    Public Delegate Sub HighPassSlopeChangedEventHandler(ByVal NewValue As Integer)
    Public Delegate Sub LowPassSlopeChangedEventHandler(ByVal NewValue As Integer)
    ''' <summary>
    ''' Filter types are passed as text, so handlers must compare strings rather than fixed members.
    ''' </summary>
    Public Delegate Sub HighPassTypeChangedEventHandler(ByVal NewType As String)
    Public Delegate Sub LowPassTypeChangedEventHandler(ByVal NewType As String)

    ''' <summary>
    ''' Gains use Double, unlike the Integer frequencies, so fractional steps can reach handlers.
    ''' </summary>
    Public Delegate Sub LowShelfGainChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub HighShelfGainChangedEventHandler(ByVal NewValue As Double)
    ''' <summary>
    ''' EQNum comes first so a single signature can serve several equalizer bands, with the number
    ''' telling them apart.
    ''' </summary>
    Public Delegate Sub GainPEQValueChangedEventHandler(ByVal EQNum As Integer, ByVal NewValue As Double)

    ''' <summary>
    ''' These pass the new checked state, not a toggle request.
    ''' </summary>
    Public Delegate Sub LowPassCheck_ChangedEventHandler(ByVal Checked As Boolean)
    Public Delegate Sub HighPassCheck_ChangedEventHandler(ByVal Checked As Boolean)
    Public Delegate Sub HighShelfCheck_ChangedEventHandler(ByVal Checked As Boolean)
    Public Delegate Sub LowShelfCheck_ChangedEventHandler(ByVal Checked As Boolean)


    Public Delegate Sub SevenSegButton_ClickedEventHandler(ByVal SevenSegOn As Boolean)
    Public Delegate Sub LockButtonsButton_ClickedEventHandler(ByVal LockButtons As Boolean)

    Public Delegate Sub HighPassBypassClickEventHandler(ByVal Bypassed As Boolean)
    Public Delegate Sub HighShelfBypassClickEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub LowPassBypassClickEventHandler(ByVal BypassOn As Boolean)
    Public Delegate Sub LowShelfBypassClickEventHandler(ByVal BypassOn As Boolean)

    ''' <summary>
    ''' Preset button delegates carry no data at all.
    ''' </summary>
    Public Delegate Sub LoadPresetButton_ClickedEventHandler()
    Public Delegate Sub SavePresetButton_ClickedEventHandler()

    Public Delegate Sub ThresholdUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub MakeUpGainUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub RatioUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub ReleaseUpDownValueChangedEventHandler(ByVal NewValue As Double)
    Public Delegate Sub SoftUpDownValueChangedEventHandler(ByVal NewValue As Double)
    ''' <summary>
    ''' Unlike every other delegate here, this one uses the standard sender and EventArgs shape and
    ''' passes no new value.
    ''' </summary>
    Public Delegate Sub MakeUpGainSliderValueChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

#End Region

End Class

Option Explicit On

Imports NationalInstruments.UI.WindowsForms
Imports DALROTO.Audio.Correction
Imports Beamware
Imports Beamware.DALROTO
Imports System.Math
Imports NationalInstruments

Partial Public Class BigAmpPanel
    Inherits System.Windows.Forms.UserControl
#Region "All-Pass Events"
    '-----------------------All-Pass Events--------------------------'
#Region "All-Pass Event Declarations"
    ''' <summary>
    ''' Every handler here takes one change event from _CrossoverPanel, passes the edited control to
    ''' Dirty and then raises its own public event with the incoming arguments unchanged. Handles
    ''' clauses need _CrossoverPanel to be declared WithEvents, and assigning a new panel to it
    ''' moves these bindings to that instance.
    ''' </summary>
    Public Event AllPass_TotalChanged As AllPass_TotalChangedEventHandler
#End Region

#Region "All-Pass Event Handlers"

#Region "APFreq_ValueChanged Event Handler"

    ''' <summary>
    ''' The control is found by two nested name lookups. For APnum = 3 it finds APBox3 on TabAllPass
    ''' and then AllPassFreq3 inside that box. A Controls collection's string indexer ignores case
    ''' and returns Nothing when no child has the name, so a missing box makes the inner lookup
    ''' throw before any event is raised.
    ''' </summary>
    Private Sub AllPassFreq_ValueChanged(ByVal APnum As Integer, ByVal newFreq As Integer) Handles _CrossoverPanel.AllPass_FreqChanged
        Dirty(_CrossoverPanel.TabAllPass.Controls("APBox" + APnum.ToString).Controls("AllPassFreq" + APnum.ToString))
        RaiseEvent AllPass_QChanged(APnum, newFreq)
    End Sub

#End Region

#Region "APNUM_CheckedChanged event handler"

    ''' <summary>
    ''' The option is found by its name, so TotalAPs = 4 looks up APnum4 in TotalAPFiltersBox. A
    ''' count with no matching control hands Nothing to Dirty.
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

    Public Event LFHighPassTypeChanged As LFHighPassTypeChangedEventHandler
    Public Event LFHighPassSlopeChanged As LFHighPassSlopeChangedEventHandler
    Public Event LFHighPassFreqChanged As LFHighPassFreqChangedEventHandler
    Public Event LFHighPassBypassClicked As LFHighPassBypassClickedEventHandler

#End Region
#Region "LF HighPass Event Handlers"

#Region "LFHighPassType_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' Dirty runs before RaiseEvent, so the control is already marked when subscribers react. If
    ''' Dirty throws, the event is not raised. Every handler below keeps this order.
    ''' </summary>
    Private Sub LFHighPassType_SelectedItemChanged(ByVal NewType As String) Handles _CrossoverPanel.LFHighPassTypeChanged
        Dirty(_CrossoverPanel.LFHighPassType)
        RaiseEvent LFHighPassTypeChanged(NewType)
    End Sub
#End Region

#Region "LFHighPassSlope_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' NewSlope arrives as an Integer and is forwarded without range checks; any limits come from
    ''' the control that produced it.
    ''' </summary>
    Private Sub LFHighPassSlope_SelectedItemChanged(ByVal NewSlope As Integer) Handles _CrossoverPanel.LFHighPassSlopeChanged
        Dirty(_CrossoverPanel.LFHighPassSlope)
        RaiseEvent LFHighPassSlopeChanged(NewSlope)
    End Sub
#End Region
#Region "LFHighPassFreq_ValueChanged Event Handler"
    Private Sub LFHighPassFreq_ValueChanged(ByVal NewFreq As Integer) Handles _CrossoverPanel.LFHighPassFreqChanged
        Dirty(_CrossoverPanel.LFHighPassFreq)
        RaiseEvent LFHighPassFreqChanged(NewFreq)
    End Sub
#End Region
#Region "LFHighPassBypass_Click Event Handler"
    ''' <summary>
    ''' BypassOn is forwarded as received, and this panel keeps no bypass state of its own. A
    ''' subscriber that needs the current state must track these events.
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
    Public Event LFLowPassTypeChanged As LFLowPassTypeChangedEventHandler
    Public Event LFLowPassSlopeChanged As LFLowPassSlopeChangedEventHandler
    Public Event LFLowPassFreqChanged As LFLowPassFreqChangedEventHandler
    Public Event LFLowPassBypassClicked As LFLowPassBypassClickedEventHandler

#End Region

#Region "LF LowPass Event Handlers"

#Region "LFLowPassType_SelectedItemChanged Event Handler"
    Private Sub LFLowPassType_SelectedItemChanged(ByVal NewType As String) Handles _CrossoverPanel.LFLowPassTypeChanged
        Dirty(_CrossoverPanel.LFLowPassType)
        RaiseEvent LFLowPassTypeChanged(NewType)
    End Sub
#End Region

#Region "LFLowPassSlope_SelectedItemChanged Event Handler"
    Private Sub LFLowPassSlope_SelectedItemChanged(ByVal NewSlope As Integer) Handles _CrossoverPanel.LFLowPassSlopeChanged
        Dirty(_CrossoverPanel.LFLowPassSlope)
        RaiseEvent LFLowPassSlopeChanged(NewSlope)
    End Sub
#End Region
#Region "LFLowPassFreq_ValueChanged Event Handler"
    Private Sub LFLowPassFreq_ValueChanged(ByVal NewFreq As Integer) Handles _CrossoverPanel.LFLowPassFreqChanged
        Dirty(_CrossoverPanel.LFLowPassFreq)
        RaiseEvent LFLowPassFreqChanged(NewFreq)
    End Sub
#End Region
#Region "LFLowPassBypass_Click Event Handler"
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
    Public Event LFEQBandwidthChanged As LFEQBandwidthChangedEventHandler
    Public Event LFEQFrequencyChanged As LFEQFrequencyChangedEventHandler
    Public Event LFEQGainChanged As LFEQGainChangedEventHandler
#End Region

#Region "LF EQ Event Handlers"

#Region "LFEQBandwidth_Changed"
    ''' <summary>
    ''' EQNum selects the band control by name, so EQNum = 2 looks up LFEQBandwidth2 in LFEQBox. An
    ''' EQNum with no such child passes Nothing to Dirty, and whether the event still fires then
    ''' depends on how Dirty handles Nothing.
    ''' </summary>
    Private Sub LFEQBandwidth_Changed(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _CrossoverPanel.LFEQBandwidthChanged
        Dirty(_CrossoverPanel.LFEQBox.Controls("LFEQBandwidth" + EQNum.ToString))
        RaiseEvent LFEQBandwidthChanged(EQNum, NewValue)
    End Sub
#End Region

#Region "LFEQFrequency_Changed"
    ''' <summary>
    ''' The same naming rule applies here: EQNum = 1 gives LFEQFrequency1. Frequency arrives as an
    ''' Integer, while bandwidth and gain arrive as a Double, and no conversion happens in between.
    ''' </summary>
    Private Sub LFEQFrequency_Changed(ByVal EQNum As Integer, ByVal NewValue As Integer) Handles _CrossoverPanel.LFEQFrequencyChanged
        Dirty(_CrossoverPanel.LFEQBox.Controls("LFEQFrequency" + EQNum.ToString))
        RaiseEvent LFEQFrequencyChanged(EQNum, NewValue)
    End Sub
#End Region

#Region "LFEQGain_Changed"
    ''' <summary>
    ''' EQNum = 3 looks up LFEQGain3 in LFEQBox. The band number is forwarded with the value so
    ''' subscribers can tell which band changed.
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
    Public Event LFGainChanged As LFGainChangedEventHandler
    Public Event LFGainInvert As LFGainInvertEventHandler
    Public Event LFDelayChanged As LFDelayChangedEventHandler

#End Region

#Region "LF Gain and Delay Event Handlers"

#Region "LFGain_Changed and LFGainInvertButton_Click"
    ''' <summary>
    ''' The gain value is passed on as a Double exactly as received, with no clamping or rounding
    ''' here.
    ''' </summary>
    Private Sub LFGain_Changed(ByVal NewValue As Double) Handles _CrossoverPanel.LFGainChanged
        Dirty(_CrossoverPanel.LFGain)
        RaiseEvent LFGainChanged(NewValue)
    End Sub

    ''' <summary>
    ''' Inverted is forwarded as received and is not toggled here, so the polarity shown by the
    ''' button and the value subscribers receive always match.
    ''' </summary>
    Private Sub LFGainInvertButton_Click(ByVal Inverted As Boolean) Handles _CrossoverPanel.LFGainInvert
        Dirty(_CrossoverPanel.LFGainInvertButton)
        RaiseEvent LFGainInvert(Inverted)
    End Sub
#End Region

    ''' <summary>
    ''' The delay is passed on as a Double without range checks or unit conversion.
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
    Public Event MFHighPassTypeChanged As MFHighPassTypeChangedEventHandler
    Public Event MFHighPassSlopeChanged As MFHighPassSlopeChangedEventHandler
    Public Event MFHighPassFreqChanged As MFHighPassFreqChangedEventHandler
    Public Event MFHighPassBypassClicked As MFHighPassBypassClickedEventHandler

#End Region

#Region "MF HighPass Event Handlers"
#Region "MFHighPassType_SelectedItemChanged Event Handler"
    Private Sub MFHighPassType_SelectedItemChanged(ByVal NewType As String) Handles _CrossoverPanel.MFHighPassTypeChanged
        Dirty(_CrossoverPanel.MFHighPassType)
        RaiseEvent MFHighPassTypeChanged(NewType)
    End Sub
#End Region

#Region "MFHighPassSlope_SelectedItemChanged Event Handler"
    ''' <summary>
    ''' This handler follows the same rule as the low-band slope handler: the Integer slope is
    ''' forwarded unchanged after LFHighPass controls' mid-band counterpart MFHighPassSlope is
    ''' marked.
    ''' </summary>
    Private Sub MFHighPassSlope_SelectedItemChanged(ByVal NewSlope As Integer) Handles _CrossoverPanel.MFHighPassSlopeChanged
        Dirty(_CrossoverPanel.MFHighPassSlope)
        RaiseEvent MFHighPassSlopeChanged(NewSlope)
    End Sub
#End Region
#Region "MFHighPassFreq_ValueChanged Event Handler"
    Private Sub MFHighPassFreq_ValueChanged(ByVal NewFreq As Integer) Handles _CrossoverPanel.MFHighPassFreqChanged
        Dirty(_CrossoverPanel.MFHighPassFreq)
        RaiseEvent MFHighPassFreqChanged(NewFreq)
    End Sub
#End Region
#Region "MFHighPassBypass_Click Event Handler"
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
    Public Event MFLowPassTypeChanged As MFLowPassTypeChangedEventHandler
    Public Event MFLowPassSlopeChanged As MFLowPassSlopeChangedEventHandler
    Public Event MFLowPassFreqChanged As MFLowPassFreqChangedEventHandler
    Public Event MFLowPassBypassClicked As MFLowPassBypassClickedEventHandler
#End Region


#Region "MF LowPass Event Handlers"

#Region "MFLowPassType_SelectedItemChanged Event Handler"
    Private Sub MFLowPassType_SelectedItemChanged(ByVal NewType As String) Handles _CrossoverPanel.MFLowPassTypeChanged
        Dirty(_CrossoverPanel.MFLowPassType)
        RaiseEvent MFLowPassTypeChanged(NewType)
    End Sub
#End Region

#Region "MFLowPassSlope_SelectedItemChanged Event Handler"
    Private Sub MFLowPassSlope_SelectedItemChanged(ByVal NewSlope As Integer) Handles _CrossoverPanel.MFLowPassSlopeChanged
        Dirty(_CrossoverPanel.MFLowPassSlope)
        RaiseEvent MFLowPassSlopeChanged(NewSlope)
    End Sub
#End Region
#Region "MFLowPassFreq_ValueChanged Event Handler"
    Private Sub MFLowPassFreq_ValueChanged(ByVal NewFreq As Integer) Handles _CrossoverPanel.MFLowPassFreqChanged
        Dirty(_CrossoverPanel.MFLowPassFreq)
        RaiseEvent MFLowPassFreqChanged(NewFreq)
    End Sub
#End Region
#Region "MFLowPassBypass_Click Event Handler"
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
    Public Event MFEQBandwidthChanged As MFEQBandwidthChangedEventHandler
    Public Event MFEQFrequencyChanged As MFEQFrequencyChangedEventHandler
    Public Event MFEQGainChanged As MFEQGainChangedEventHandler
#End Region

#Region "MF EQ Event Handlers"

#Region "MFEQBandwidth_Changed"
    ''' <summary>
    ''' MF EQ controls live in MFEQBox and follow the pattern name plus EQNum, so EQNum = 2 looks up
    ''' MFEQBandwidth2. An unmatched number hands Nothing to Dirty.
    ''' </summary>
    Private Sub MFEQBandwidth_Changed(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _CrossoverPanel.MFEQBandwidthChanged
        Dirty(_CrossoverPanel.MFEQBox.Controls("MFEQBandwidth" + EQNum.ToString))
        RaiseEvent MFEQBandwidthChanged(EQNum, NewValue)
    End Sub
#End Region

#Region "MFEQFrequency_Changed"
    ''' <summary>
    ''' EQNum = 1 looks up MFEQFrequency1 in MFEQBox. The frequency stays an Integer all the way
    ''' through.
    ''' </summary>
    Private Sub MFEQFrequency_Changed(ByVal EQNum As Integer, ByVal NewValue As Integer) Handles _CrossoverPanel.MFEQFrequencyChanged
        Dirty(_CrossoverPanel.MFEQBox.Controls("MFEQFrequency" + EQNum.ToString))
        RaiseEvent MFEQFrequencyChanged(EQNum, NewValue)
    End Sub
#End Region

#Region "MFEQGain_Changed"
    ''' <summary>
    ''' EQNum = 3 looks up MFEQGain3 in MFEQBox before MFEQGainChanged is raised with the same band
    ''' number.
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
    Public Event MFGainChanged As MFGainChangedEventHandler
    Public Event MFGainInvert As MFGainInvertEventHandler
    Public Event MFDelayChanged As MFDelayChangedEventHandler
#End Region

#Region "MF Gain and Delay Event Handlers"

#Region "MFGain_Changed and MFGainInvertButton_Click"
    Private Sub MFGain_Changed(ByVal NewValue As Double) Handles _CrossoverPanel.MFGainChanged
        Dirty(_CrossoverPanel.MFGain)
        RaiseEvent MFGainChanged(NewValue)
    End Sub

    ''' <summary>
    ''' As with the low band, Inverted is forwarded exactly as the crossover panel reports it.
    ''' </summary>
    Private Sub MFGainInvertButton_Click(ByVal Inverted As Boolean) Handles _CrossoverPanel.MFGainInvert
        Dirty(_CrossoverPanel.MFGainInvertButton)
        RaiseEvent MFGainInvert(Inverted)
    End Sub
#End Region

    Private Sub MFDelay_Changed(ByVal NewValue As Double) Handles _CrossoverPanel.MFDelayChanged
        Dirty(_CrossoverPanel.MFDelay)
        RaiseEvent MFDelayChanged(NewValue)
    End Sub

#End Region
#End Region

#Region "HF HighPass Events"
    '-------------------------HF HighPass Events---------------------'

#Region "HF HighPass Event Declarations"
    Public Event HFHighPassTypeChanged As HFHighPassTypeChangedEventHandler
    Public Event HFHighPassSlopeChanged As HFHighPassSlopeChangedEventHandler
    Public Event HFHighPassFreqChanged As HFHighPassFreqChangedEventHandler
    Public Event HFHighPassBypassClicked As HFHighPassBypassClickedEventHandler
#End Region

#Region "HF HighPass Event Handlers"
#Region "HFHighPassType_SelectedItemChanged Event Handler"
    Private Sub HFHighPassType_SelectedItemChanged(ByVal NewType As String) Handles _CrossoverPanel.HFHighPassTypeChanged
        Dirty(_CrossoverPanel.HFHighPassType)
        RaiseEvent HFHighPassTypeChanged(NewType)
    End Sub
#End Region

#Region "HFHighPassSlope_SelectedItemChanged Event Handler"
    Private Sub HFHighPassSlope_SelectedItemChanged(ByVal NewSlope As Integer) Handles _CrossoverPanel.HFHighPassSlopeChanged
        Dirty(_CrossoverPanel.HFHighPassSlope)
        RaiseEvent HFHighPassSlopeChanged(NewSlope)
    End Sub
#End Region
#Region "HFHighPassFreq_ValueChanged Event Handler"
    Private Sub HFHighPassFreq_ValueChanged(ByVal NewFreq As Integer) Handles _CrossoverPanel.HFHighPassFreqChanged
        Dirty(_CrossoverPanel.HFHighPassFreq)
        RaiseEvent HFHighPassFreqChanged(NewFreq)
    End Sub
#End Region
#Region "HFHighPassBypass_Click Event Handler"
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
    Public Event HFEQBandwidthChanged As HFEQBandwidthChangedEventHandler
    Public Event HFEQFrequencyChanged As HFEQFrequencyChangedEventHandler
    Public Event HFEQGainChanged As HFEQGainChangedEventHandler
#End Region

#Region "HF EQ Event Handlers"

#Region "HFEQBandwidth_Changed"
    ''' <summary>
    ''' HF EQ controls live in HFEQBox, so EQNum = 2 looks up HFEQBandwidth2. Name matching ignores
    ''' case, and an unmatched number hands Nothing to Dirty.
    ''' </summary>
    Private Sub HFEQBandwidth_Changed(ByVal EQNum As Integer, ByVal NewValue As Double) Handles _CrossoverPanel.HFEQBandwidthChanged
        Dirty(_CrossoverPanel.HFEQBox.Controls("HFEQBandwidth" + EQNum.ToString))
        RaiseEvent HFEQBandwidthChanged(EQNum, NewValue)
    End Sub
#End Region

#Region "HFEQFrequency_Changed"
    ''' <summary>
    ''' EQNum = 1 looks up HFEQFrequency1 in HFEQBox, and the Integer frequency is forwarded
    ''' unchanged.
    ''' </summary>
    Private Sub HFEQFrequency_Changed(ByVal EQNum As Integer, ByVal NewValue As Integer) Handles _CrossoverPanel.HFEQFrequencyChanged
        Dirty(_CrossoverPanel.HFEQBox.Controls("HFEQFrequency" + EQNum.ToString))
        RaiseEvent HFEQFrequencyChanged(EQNum, NewValue)
    End Sub
#End Region

#Region "HFEQGain_Changed"
    ''' <summary>
    ''' EQNum = 3 looks up HFEQGain3 in HFEQBox, and the band number travels with the Double gain
    ''' value.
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
    Public Event HFGainChanged As HFGainChangedEventHandler
    Public Event HFGainInvert As HFGainInvertEventHandler
#End Region
#Region "HF Gain and Delay Event Handlers"

#Region "HFGain_Changed and HFGainInvertButton_Click"
    Private Sub HFGain_Changed(ByVal NewValue As Double) Handles _CrossoverPanel.HFGainChanged
        Dirty(_CrossoverPanel.HFGain)
        RaiseEvent HFGainChanged(NewValue)
    End Sub

    ''' <summary>
    ''' Inverted passes straight through, so subscribers see the same polarity state the HF invert
    ''' button reports.
    ''' </summary>
    Private Sub HFGainInvertButton_Click(ByVal Inverted As Boolean) Handles _CrossoverPanel.HFGainInvert
        Dirty(_CrossoverPanel.HFGainInvertButton)
        RaiseEvent HFGainInvert(Inverted)
    End Sub
#End Region

#End Region

#End Region


End Class

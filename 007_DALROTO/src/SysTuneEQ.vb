' Designer-side half of a Windows Forms window that declares its child controls (check boxes and
' numeric up-down fields), holds Amp and Group references, exposes three bypass-click events, and
' releases its component container when the form is disposed.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SysTuneEQ
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The disposing flag is False when called from a finalizer, so managed components are
            ' released only on an explicit Dispose, and a Nothing container is skipped.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Because this sits in Finally, the base cleanup still runs if releasing the
            ' components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Private components As System.ComponentModel.IContainer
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

#Region "Member Variables"

    ''' <summary>
    ''' WithEvents lets methods attach to this object's events through Handles clauses.
    ''' </summary>
    Friend WithEvents _AmpControl As Amp
    Friend WithEvents _GroupControl As Group


#End Region

#Region "Events"

    Public Event HighPassBypassClick As HighPassBypassClickEventHandler
    Public Event LowPassBypassClick As LowPassBypassClickEventHandler
    Public Event BypassAllFiltersButtonClick As BypassAllFiltersButtonClickEventHandler
#End Region

End Class

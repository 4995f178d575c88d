Partial Class ControlPanel
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents HighShelfBypass As System.Windows.Forms.Button
    Friend WithEvents EQBypass7 As System.Windows.Forms.Button
    Friend WithEvents EQBypass6 As System.Windows.Forms.Button
    Friend WithEvents EQBypass5 As System.Windows.Forms.Button
    Friend WithEvents EQBypass4 As System.Windows.Forms.Button
    Friend WithEvents EQBypass3 As System.Windows.Forms.Button
    Friend WithEvents EQBypass2 As System.Windows.Forms.Button
    Friend WithEvents EQBypass1 As System.Windows.Forms.Button
    Friend WithEvents LowShelfBypass As System.Windows.Forms.Button
    Friend WithEvents HighPassBypass As System.Windows.Forms.Button
    Friend WithEvents BypassAllFiltersButton As System.Windows.Forms.Button
    Friend WithEvents EQBypass8 As System.Windows.Forms.Button
    Friend WithEvents FilterGraph As DALROTO.FilterGraph
    Friend WithEvents LowshelfFrequency As System.Windows.Forms.NumericUpDown
    Friend WithEvents LowshelfGain As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqlowListbox As System.Windows.Forms.NumericUpDown
    Friend WithEvents LowtypeListBox As System.Windows.Forms.DomainUpDown
    Friend WithEvents HighSlopeListBox As System.Windows.Forms.DomainUpDown
    Friend WithEvents HightypeListBox As System.Windows.Forms.DomainUpDown
    Friend WithEvents FreqhighListBox As System.Windows.Forms.NumericUpDown
    Friend WithEvents LowSlopeListBox As System.Windows.Forms.DomainUpDown
    Friend WithEvents FreqPEQ1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents HighshelfFrequency As System.Windows.Forms.NumericUpDown
    Friend WithEvents HighshelfGain As System.Windows.Forms.NumericUpDown
    Friend WithEvents BndwPEQ1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GainPEQ1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqPEQ2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents BndwPEQ2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents GainPEQ2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents FreqPEQ3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents BndwPEQ3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LowShelfCheck As System.Windows.Forms.CheckBox
    Friend WithEvents GainPEQ3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LowPassCheck As System.Windows.Forms.CheckBox
    Friend WithEvents FreqPEQ4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents HighShelfCheck As System.Windows.Forms.CheckBox
    Friend WithEvents EQ8Check As System.Windows.Forms.CheckBox
End Class

Partial Class CrossoverPanel
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TabControlCrossover As DALROTO.CustomTabControl
    Friend WithEvents TabAllPass As System.Windows.Forms.TabPage
    Friend WithEvents APNum5 As System.Windows.Forms.RadioButton
    Friend WithEvents AllPassFreq4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents APNum4 As System.Windows.Forms.RadioButton
    Friend WithEvents AllPassFreq5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents APNum3 As System.Windows.Forms.RadioButton
    Friend WithEvents AllPassQ4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents APNum2 As System.Windows.Forms.RadioButton
    Friend WithEvents APNum1 As System.Windows.Forms.RadioButton
    Friend WithEvents AllPassF4lbl As DALROTO.AntiAliasLabel
    Friend WithEvents APNum0 As System.Windows.Forms.RadioButton
    Friend WithEvents AllPassFreq3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents AllPassQ4lbl As DALROTO.AntiAliasLabel
    Friend WithEvents AllPassQ5 As System.Windows.Forms.NumericUpDown
    Friend WithEvents AllPassF5lbl As DALROTO.AntiAliasLabel
    Friend WithEvents AllPassFreq2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents AllPassQ5lbl As DALROTO.AntiAliasLabel
    Friend WithEvents AllPassQ3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents AllPassF3lbl As DALROTO.AntiAliasLabel
    Friend WithEvents AllPassFreq1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents AllPassQ3lbl As DALROTO.AntiAliasLabel
    Friend WithEvents AllPassQ2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents AllPassF2lbl As DALROTO.AntiAliasLabel
    Friend WithEvents AllPassOutLabel As DALROTO.AntiAliasLabel
    Friend WithEvents AllPassQ2lbl As DALROTO.AntiAliasLabel
    Friend WithEvents AllPassQ1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents AllPassF1lbl As DALROTO.AntiAliasLabel
    Friend WithEvents APArrow2 As System.Windows.Forms.PictureBox
    Friend WithEvents AllPassQ1lbl As DALROTO.AntiAliasLabel
    Friend WithEvents APArrow3 As System.Windows.Forms.PictureBox
    Friend WithEvents APArrow5 As System.Windows.Forms.PictureBox
    Friend WithEvents APArrow4 As System.Windows.Forms.PictureBox
    Friend WithEvents APArrow1 As System.Windows.Forms.PictureBox
    Friend WithEvents TabChannels As System.Windows.Forms.TabPage
    Friend WithEvents TabControlChannels As DALROTO.CustomTabControl
    Friend WithEvents TabLF As System.Windows.Forms.TabPage
    Friend WithEvents Label25 As DALROTO.AntiAliasLabel
    Friend WithEvents LFGainInvertButton As System.Windows.Forms.Button
    Friend WithEvents LFDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label26 As DALROTO.AntiAliasLabel
    Friend WithEvents LFEQGain4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFGain As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFEQFrequency4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents LFEQBandwidth4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label15 As DALROTO.AntiAliasLabel
    Friend WithEvents Label24 As DALROTO.AntiAliasLabel
    Friend WithEvents Label16 As DALROTO.AntiAliasLabel
    Friend WithEvents LFEQGain3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As DALROTO.AntiAliasLabel
    Friend WithEvents LFEQFrequency3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As DALROTO.AntiAliasLabel

End Class

Partial Class SourceConnect
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents CNTx3Ch7 As DALROTO.AntiAliasLabel
    Friend WithEvents CNTx3Ch8 As DALROTO.AntiAliasLabel
    Friend WithEvents CNTx3Ch5 As DALROTO.AntiAliasLabel
    Friend WithEvents CNTx3Ch6 As DALROTO.AntiAliasLabel
    Friend WithEvents CNTx3Ch3 As DALROTO.AntiAliasLabel
    Friend WithEvents CNTx3Ch4 As DALROTO.AntiAliasLabel
    Friend WithEvents CNTx3 As System.Windows.Forms.Panel
    Friend WithEvents CNTx3BR8 As DomainUpDown
    Friend WithEvents CNTx3BR7 As DomainUpDown
    Friend WithEvents CNDataTx3Ch8 As DALROTO.AntiAliasLabel
    Friend WithEvents Tx3Ch8Label As DALROTO.AntiAliasLabel
    Friend WithEvents CNDataTx3Ch7 As DALROTO.AntiAliasLabel
    Friend WithEvents Tx3Ch7Label As DALROTO.AntiAliasLabel
    Friend WithEvents CNTx3BR6 As DomainUpDown
    Friend WithEvents CNTx3BR5 As DomainUpDown
    Friend WithEvents CNDataTx3Ch6 As DALROTO.AntiAliasLabel
    Friend WithEvents Tx3Ch6Label As DALROTO.AntiAliasLabel
    Friend WithEvents CNDataTx3Ch5 As DALROTO.AntiAliasLabel
    Friend WithEvents Tx3Ch5Label As DALROTO.AntiAliasLabel
    Friend WithEvents CNTx3BR4 As DomainUpDown
    Friend WithEvents CNTx3BR3 As DomainUpDown
    Friend WithEvents CNDataTx3Ch4 As DALROTO.AntiAliasLabel
    Friend WithEvents Tx3Ch4Label As DALROTO.AntiAliasLabel
    Friend WithEvents CNDataTx3Ch3 As DALROTO.AntiAliasLabel
    Friend WithEvents Tx3Ch3Label As DALROTO.AntiAliasLabel
    Friend WithEvents CNTx3BR2 As DomainUpDown
    Friend WithEvents CNTx3BR1 As DomainUpDown
    Friend WithEvents Tx3Label As DALROTO.AnyAngleLabel
    Friend WithEvents CNDataTx3Ch2 As DALROTO.AntiAliasLabel
    Friend WithEvents Tx3Ch2Label As DALROTO.AntiAliasLabel
    Friend WithEvents CNDataTx3Ch1 As DALROTO.AntiAliasLabel
    Friend WithEvents Tx3Ch1Label As DALROTO.AntiAliasLabel
    Friend WithEvents CNTx3Bundle As System.Windows.Forms.NumericUpDown
    Friend WithEvents CNTx3Ch2 As DALROTO.AntiAliasLabel
    Friend WithEvents CNTx3Ch1 As DALROTO.AntiAliasLabel
    Friend WithEvents CNOut7 As DALROTO.AntiAliasLabel
    Friend WithEvents CNOut8 As DALROTO.AntiAliasLabel
    Friend WithEvents CNOut5 As DALROTO.AntiAliasLabel
    Friend WithEvents CNOut6 As DALROTO.AntiAliasLabel
    Friend WithEvents CNOut3 As DALROTO.AntiAliasLabel
    Friend WithEvents CNOut4 As DALROTO.AntiAliasLabel
    Friend WithEvents CNOut1 As DALROTO.AntiAliasLabel
    Friend WithEvents CNOut2 As DALROTO.AntiAliasLabel
    Friend WithEvents CNOutCanvas As DALROTO.CNIOConnectionCanvas
    Friend WithEvents SizeButton As System.Windows.Forms.Button
    Friend WithEvents NameLabel As DALROTO.AntiAliasLabel
    Friend WithEvents CNInCanvas As DALROTO.CNIOConnectionCanvas
    Friend WithEvents CNIn7 As DALROTO.AntiAliasLabel
    Friend WithEvents CNIn8 As DALROTO.AntiAliasLabel
    Friend WithEvents CNIn5 As DALROTO.AntiAliasLabel
    Friend WithEvents CNIn6 As DALROTO.AntiAliasLabel
    Friend WithEvents CNIn3 As DALROTO.AntiAliasLabel
    Friend WithEvents CNIn4 As DALROTO.AntiAliasLabel
    Friend WithEvents CNIn1 As DALROTO.AntiAliasLabel
    Friend WithEvents CNIn2 As DALROTO.AntiAliasLabel
    Friend WithEvents CalrilixLabel1 As DALROTO.AnyAngleLabel
    Friend WithEvents AnalogOutputLabel As DALROTO.AnyAngleLabel
    Friend WithEvents CalrilixLabel2 As DALROTO.AnyAngleLabel
    Friend WithEvents AnalogInputLabel As DALROTO.AnyAngleLabel

    Public Event SizeButtonClicked As SizeButtonClickedEventHandler

End Class

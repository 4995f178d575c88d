' Declares the events this user control publishes when receive or transmit connections, bundles or
' the transmit BR value change, plus its own mouse down, up and move events.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SourceConnect
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region "Global Variables"
    Public Event NewCNIOConnectionRx As NewCNIOConnectionRxEventHandler
    Public Event NewCNIOConnectionTx As NewCNIOConnectionTxEventHandler
    Public Event CNRxBundleChanged As CNRxBundleChangedEventHandler
    Public Event CNTxBundleChanged As CNTxBundleChangedEventHandler
    Public Event CNTxBRChanged As CNTxBRChangedEventHandler
    ''' <summary>
    ''' These names match events inherited from Control, so they shadow them: handlers attached
    ''' through a SourceConnect reference bind to these declarations, and they are reached only
    ''' through a RaiseEvent in this class.
    ''' </summary>
    Public Event MouseDown As MouseDownEventHandler
    Public Event MouseUp As MouseUpEventHandler
    Public Event MouseMove As MouseMoveEventHandler

#End Region

End Class

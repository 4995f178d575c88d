''' <summary>
''' An amp's receive bundles: the CobraNet bundles it takes in and which DSP input each received
''' channel feeds.
''' </summary>
Public Class CRxBundles
    Inherits CBundles

    Private Const RxOID As String = "1.3.6.1.4.1.2680.1.1.6."

    ''' <param name="Transceivers">receive bundles, numbered from 1</param>
    ''' <param name="IOUnits">DSP inputs the channels can feed</param>
    Public Sub New(ByRef ParentAmp As IAmp, ByVal Transceivers As Integer, ByVal IOUnits As Integer)
        MyBase.New()
        _BundlePrefix = RxOID & "1.1.2."
        _ChannelPrefix = RxOID & "2.1.2."
        _SubFormatPrefix = RxOID & "2.1.3."
        _OutputOffset = 0
        AllocateTables(ParentAmp, Transceivers, IOUnits)
    End Sub
End Class

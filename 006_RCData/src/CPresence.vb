''' <summary>
''' A signal-presence detector of the DSP; its read-only variable is 1 while the input carries
''' signal.
''' </summary>
Public Class CPresence
    Private _Parent As IAmp
    ''' <summary>
    ''' False until ReadPresence succeeds, and the last value read after that.
    ''' </summary>
    Private _Presence As Boolean
    Private _OffsetPresence As String

    Sub New(ByRef ParentAmp As IAmp)
        _Parent = ParentAmp
    End Sub

    Public Property Presence() As Boolean
        Get
            Return _Presence
        End Get
        Set(ByVal value As Boolean)
            ' Setting this changes only the model; no method here writes presence to the device.
            _Presence = value
        End Set
    End Property
    Public Property OffsetPresence() As String
        Get
            Return _OffsetPresence
        End Get
        Set(ByVal value As String)
            _OffsetPresence = value
        End Set
    End Property

    Public Sub ReadPresence()
        If _Parent Is Nothing Or _OffsetPresence Is Nothing Then Exit Sub
        Dim val As String = ""
        ' Read as a read-only variable; only the exact text "1" counts as signal, so "0" or "1.0"
        ' gives False, and a failed read keeps the old value.
        If _Parent.getVarRO(val, _OffsetPresence) Then _Presence = (val = "1")
    End Sub

    Public Sub ReadAllValues()
        ReadPresence()
    End Sub
End Class

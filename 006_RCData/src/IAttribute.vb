''' <summary>
''' A block of DSP settings that can be read back from its device as a whole.
''' </summary>
Public Interface IAttribute
    Sub ReadAllValues()
End Interface

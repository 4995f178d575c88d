''' <summary>
''' An all-pass filter block of an amp: frequency and Q, stored on the DSP as two coefficients.
''' </summary>
Public Interface IAllPass
    Property Frequency() As Integer
    Property Q() As Double
    Property Parent() As IAmp
    Property OffsetA() As String
    Property OffsetB() As String
    Sub ReadValues()
    Sub WriteValues()
    Sub WriteAllValues()
    Sub ReadAllValues()
End Interface

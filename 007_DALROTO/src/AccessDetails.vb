''' <summary>
''' Holds one Boolean flag per named feature area, from input gain through presets and ICUI; nothing
''' in this structure reads or sets them, and a new instance has every flag False.
''' </summary>
Public Structure AccessDetails
    Public InputGain As Boolean
    Public Mutes As Boolean
    Public Power As Boolean
    Public Compressor As Boolean
    Public Delay As Boolean
    Public Main As Boolean
    Public Priority As Boolean
    Public PrioritySettings As Boolean
    Public CNOut As Boolean
    Public CNRouting As Boolean
    Public EQ As Boolean
    Public Pass As Boolean
    Public Shelf As Boolean
    Public Monitor As Boolean
    Public AutoSave As Boolean ' Auto Save System
    Public BeamSteering As Boolean
    Public SavePreset As Boolean
    Public LoadPreset As Boolean
    Public ICUI As Boolean
End Structure

Partial Public Class BigAmpPanel
    Inherits System.Windows.Forms.UserControl

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub SetToolTips()

    End Sub

    ''' <summary>
    ''' Only the direct children of CompositeControl receive the tip. Controls nested deeper, and
    ''' CompositeControl itself, keep whatever tip they already had.
    ''' </summary>
    Private Sub SetCompositeTip(ByRef CompositeControl As Control, ByVal NewTip As String)
        'This is necssary when a number of Controls comprise a single UserControl,
        ' we want its tooltip to be that of the component it contains.

        Dim CurrentControl As Control

        For Each CurrentControl In CompositeControl.Controls
            BPToolTip.SetToolTip(CurrentControl, NewTip)
        Next

    End Sub


    Private _Style As DisplayStyle = DisplayStyle.Amp

    ''' <summary>
    ''' Each position is the input number, so index 0 is "None" and index 5 is "Analog Input 2".
    ''' Reordering the entries changes which number each name maps to.
    ''' </summary>
    Public InputItemNameToInputNum() As String = {"None", _
                                                    "CalriLix Input 1", _
                                                    "CalriLix Input 2", _
                                                    "Analog Input 1", _
                                                    "AES/EBU Input 1", _
                                                    "Analog Input 2", _
                                                    "AES/EBU Input 2"}

    ''' <summary>
    ''' This list leaves out the AES/EBU entries, so its indexes differ from the input numbers.
    ''' "Analog Input 2" is 4 here but 5 in InputItemNameToInputNum.
    ''' </summary>
    Dim NormalModeNames() As String = {"None", _
                                                "CalriLix Input 1", _
                                                "CalriLix Input 2", _
                                                "Analog Input 1", _
                                                "Analog Input 2"}

    ''' <summary>
    ''' "AES/EBU Input 1" is 1 here but 4 in InputItemNameToInputNum.
    ''' </summary>
    Dim AESModeNames() As String = {"None", _
                                                "AES/EBU Input 1", _
                                                "AES/EBU Input 2"}

    Friend FocusLost As Boolean = False

    Dim CurrentMode As OperatingMode = OperatingMode.DesignerMode

    Dim gainmousedown As Boolean = False
    ''' <summary>
    ''' This palette is Shared, so every panel uses the same eight colors. Any index above 7 throws.
    ''' </summary>
    Friend Shared EQColors() As Color = {Color.HotPink, Color.Red, Color.Orange, Color.Yellow, Color.Green, Color.Turquoise, Color.RoyalBlue, Color.DarkViolet}

End Class

' A user control that adds itself to a given canvas and turns radio-button choices into routing
' events. The main and priority input panels mirror each other: checking an input in one disables
' the same input in the other, and choosing any AES input disables both CN output panels. Each
' handler works out its value from the sender's name by removing known prefixes, so radio names
' must follow the pattern Radio + Main, Priority, CNOut1 or CNOut2 + suffix. Events are raised
' only when the changed radio has focus, so changes made in code update the enabled states without
' raising events.
Partial Public Class ConnectPanel
    Inherits System.Windows.Forms.UserControl

    Dim FocusLost As Boolean = False

    ''' <summary>
    ''' The control adds itself to the canvas's Controls collection, so the caller's container holds
    ''' it from the moment it is built.
    ''' </summary>
    Public Sub New(ByRef canvas As Control)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint, True)

        canvas.Controls.Add(Me)

    End Sub

    Private Sub PadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PadButton.Click
        With PadButton
            ' The button's image is compared with the "off" resource: if it matches, True is
            ' raised, and any other image raises False. The image itself is not changed here.
            If BitMapEquals(.BackgroundImage, My.Resources.volts_watts_off1) Then
                RaiseEvent PadButtonClick(True)
            Else
                RaiseEvent PadButtonClick(False)
            End If

        End With
    End Sub

    ''' <summary>
    ''' Every child of the panel must be a RadioButton, because the loop casts each control to that
    ''' type. An empty panel returns False.
    ''' </summary>
    Private Function AnyRadiosChecked(ByVal RadioPanel As Panel) As Boolean

        Dim Radio As RadioButton

        For Each Radio In RadioPanel.Controls
            If Radio.Checked Then
                Return True
            End If
        Next

        Return False

    End Function

    Private Sub RadioInput_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    RadioMainNone.CheckedChanged, _
    RadioMainAnalog1.CheckedChanged, RadioMainCalrilix1.CheckedChanged, _
    RadioMainAnalog2.CheckedChanged, RadioMainCalrilix2.CheckedChanged, _
    RadioPriorityNone.CheckedChanged, _
    RadioPriorityAnalog1.CheckedChanged, RadioPriorityCalrilix1.CheckedChanged, _
    RadioPriorityAnalog2.CheckedChanged, RadioPriorityCalrilix2.CheckedChanged, _
    RadioMainAES1.CheckedChanged, RadioPriorityAES1.CheckedChanged, _
    RadioMainAES2.CheckedChanged, RadioPriorityAES2.CheckedChanged

        Dim RadioSender As RadioButton = CType(sender, RadioButton)

        ' The suffix left after removing the prefixes picks the input. For example,
        ' "RadioPriorityCalrilix2" becomes "PriorityCalrilix2" and then "Calrilix2".
        Dim InputString As String = RadioSender.Name.Replace("Radio", "")
        InputString = InputString.Replace("Main", "")
        InputString = InputString.Replace("Priority", "")

        Dim InputNumber As InputNum

        ' A name that matches no case leaves InputNumber at the enum's default value.
        Select Case InputString
            Case "None"
                InputNumber = InputNum.None

            Case "Analog1"
                InputNumber = InputNum.Analog1

            Case "Analog2"
                InputNumber = InputNum.Analog2

            Case "Calrilix1"
                InputNumber = InputNum.Calrilix1

            Case "Calrilix2"
                InputNumber = InputNum.Calrilix2

            Case "AES1"
                InputNumber = InputNum.AES1

            Case "AES2"
                InputNumber = InputNum.AES2

        End Select

        If RadioSender.Name.Contains("Main") Then
            If RadioSender.Checked = False Then

                ' The counterpart radio is found by name: unchecking RadioMainAnalog1 re-enables
                ' RadioPriorityAnalog1, so the same source can't be selected for both main and
                ' priority.
                PanelPriority.Controls.Item(RadioSender.Name.Replace("Main", "Priority")).Enabled = True
            Else
                ' None is never disabled, so both panels can always be cleared.
                If RadioSender.Name.Contains("None") = False Then
                    PanelPriority.Controls.Item(RadioSender.Name.Replace("Main", "Priority")).Enabled = False
                End If

                ' Only a radio that has focus (a user click) raises the event, so setting Checked
                ' in code does not report a change back.
                If RadioSender.Focused Then
                    'system not blocking event from firing when mc setup is cleared
                    RaiseEvent MainInputChanged(InputNumber)

                End If

            End If

        ElseIf RadioSender.Name.Contains("Priority") Then
            If RadioSender.Checked = False Then
                PanelMain.Controls.Item(RadioSender.Name.Replace("Priority", "Main")).Enabled = True
            Else
                If RadioSender.Name.Contains("None") = False Then
                    PanelMain.Controls.Item(RadioSender.Name.Replace("Priority", "Main")).Enabled = False
                End If

                If RadioSender.Focused Then
                    'system not blocking event from firing when mc setup is cleared
                    RaiseEvent PriorityInputChanged(InputNumber)
                End If

            End If

        End If


        ' This runs after every change in either panel, so the CN output panels stay enabled only
        ' while no AES input is checked in either panel.
        If (RadioMainAES1.Checked = True) Or (RadioMainAES2.Checked = True) Or (RadioPriorityAES1.Checked = True) Or (RadioPriorityAES2.Checked = True) Then
            'when any of the main or priority "AES" setups are "Checked" disable the CN out panels
            PanelCNOut1.Enabled = False
            PanelCNOut2.Enabled = False
        Else
            PanelCNOut1.Enabled = True
            PanelCNOut2.Enabled = True
        End If

    End Sub

    Private Sub RadioCNOut_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    RadioCNOut1None.CheckedChanged, _
    RadioCNOut1Analog1.CheckedChanged, RadioCNOut1Analog2.CheckedChanged, _
    RadioCNOut1Main.CheckedChanged, RadioCNOut1Priority.CheckedChanged, _
    RadioCNOut1FBMix.CheckedChanged, RadioCNOut1FB1.CheckedChanged, _
    RadioCNOut1FB2.CheckedChanged, RadioCNOut1FB3.CheckedChanged, _
    RadioCNOut2None.CheckedChanged, _
    RadioCNOut2Analog1.CheckedChanged, RadioCNOut2Analog2.CheckedChanged, _
    RadioCNOut2Main.CheckedChanged, RadioCNOut2Priority.CheckedChanged, _
    RadioCNOut2FBMix.CheckedChanged, _
    RadioCNOut2FB1.CheckedChanged, _
    RadioCNOut2FB2.CheckedChanged, _
    RadioCNOut2FB3.CheckedChanged

        Dim RadioSender As RadioButton = CType(sender, RadioButton)

        ' For example, "RadioCNOut2FB3" becomes "CNOut2FB3" and then "FB3", which maps to
        ' Feedback3.
        Dim OutputString As String = RadioSender.Name.Replace("Radio", "")
        OutputString = OutputString.Replace("CNOut1", "")
        OutputString = OutputString.Replace("CNOut2", "")

        Dim OutputNumber As CNOutputNum

        Select Case OutputString
            Case "None"
                OutputNumber = CNOutputNum.None

            Case "Analog1"
                OutputNumber = CNOutputNum.Analog1

            Case "Analog2"
                OutputNumber = CNOutputNum.Analog2

            Case "Main"
                OutputNumber = CNOutputNum.MainInput

            Case "Priority"
                OutputNumber = CNOutputNum.PriorityInput

            Case "FBMix"
                OutputNumber = CNOutputNum.FeedbackAll

            Case "FB1"
                OutputNumber = CNOutputNum.Feedback1

            Case "FB2"
                OutputNumber = CNOutputNum.Feedback2

            Case "FB3"
                OutputNumber = CNOutputNum.Feedback3

        End Select

        ' Changing a selection fires CheckedChanged for both the old and the new radio. Only the
        ' newly checked one, when it has focus, raises an event. The output (1 or 2) is taken from
        ' the name.
        If RadioSender.Checked And RadioSender.Focused Then            'only fire if it's checked.
            If RadioSender.Name.Contains("CNOut1") Then
                RaiseEvent CNOut1Changed(OutputNumber)

            ElseIf RadioSender.Name.Contains("CNOut2") Then
                RaiseEvent CNOut2Changed(OutputNumber)

            End If

        End If

    End Sub

End Class

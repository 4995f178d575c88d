''' <summary>
''' What the program's number boxes (NumericUpDown, DomainUpDown) do on Windows, where the program's handlers pass an
''' edit on only while its box has the focus: a click on the arrows focuses the box, a typed value is taken on Tab
''' while the box still has the focus, and a DomainUpDown takes a typed item on Return. Mono's boxes focus nothing on
''' a click on their arrows, take a typed number only once the focus has gone, and never take a typed item (a Return
''' goes into the text); and a double-click in their text throws in Mono's word selection when the text is one
''' character. Mono's boxes also lay their text box over their whole width, under their arrows, so a right-aligned
''' number ends beneath them (in a 43-px box "63" shows nothing, "1000" shows "1("). The program adds this filter as it
''' starts (My.Application's Startup), so each message to a box (its first paint at the latest) comes here first.
''' </summary>
Friend Class UpDownInput
    Implements IMessageFilter

    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_CHAR As Integer = &H102
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_LBUTTONDBLCLK As Integer = &H203
    ' The text of the box pressed last, and when: a press on it again within the double-click time, while it still has
    ' the focus, is a double-click.
    Private LastPressed As Control
    Private LastPress As DateTime
    ' The text a character was typed into last, until a key or a press, and whether the key now down came right after.
    Private Typed As Control
    Private Typing As Boolean
    Private Shared ReadOnly ValidateEditText As Reflection.MethodInfo = GetType(UpDownBase).GetMethod("ValidateEditText", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
    Private Shared ReadOnly UserEdit As Reflection.PropertyInfo = GetType(UpDownBase).GetProperty("UserEdit", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)

    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        Dim part As Control = Control.FromHandle(m.HWnd)
        If m.Msg = WM_KEYDOWN Or m.Msg = WM_LBUTTONDOWN Or m.Msg = WM_LBUTTONDBLCLK Then
            Typing = part Is Typed
            Typed = Nothing
        End If
        Dim box As UpDownBase = If(part Is Nothing, Nothing, TryCast(part.Parent, UpDownBase))
        If box Is Nothing Then Return False
        Dim edit As TextBox = box.Controls.OfType(Of TextBox).First
        ' With the text box in front the arrows take their place first and the text box the rest, as on Windows.
        If box.Controls(0) IsNot edit Then edit.BringToFront()
        If m.Msg = WM_LBUTTONDOWN Or m.Msg = WM_LBUTTONDBLCLK Then
            If part IsNot edit Then
                edit.Focus()
            Else
                Dim again As Boolean = part Is LastPressed AndAlso part.Focused AndAlso (DateTime.Now - LastPress).TotalMilliseconds <= SystemInformation.DoubleClickTime
                LastPressed = part
                LastPress = DateTime.Now
                ' Else a single click: it focuses the box, which Mono's text box does not on a press that comes as a
                ' double-click (WM_LBUTTONDBLCLK: a press again within the double-click time, e.g. back after a Tab).
                If Not again Then edit.Focus()
                ' Mono's text box would select the word itself; the number is selected whole here instead.
                If again Then edit.SelectAll()
                Return again
            End If
        ElseIf m.Msg = WM_KEYDOWN And (m.WParam.ToInt32 = Keys.Tab Or m.WParam.ToInt32 = Keys.Return) Then
            If TypeOf box Is NumericUpDown Then
                ' Takes the typed text, as Mono's Return does: Mono's box may not have marked it as typed (reading
                ' Value would then keep the old value), when the text it last wrote itself was already shown.
                ValidateEditText.Invoke(box, Nothing)
            Else
                Dim list As DomainUpDown = CType(box, DomainUpDown)
                For index As Integer = 0 To list.Items.Count - 1
                    If String.Equals(list.Items(index).ToString, list.Text, StringComparison.OrdinalIgnoreCase) Then list.SelectedIndex = index
                Next
                ' Mono's DomainUpDown would put the Return into its text.
                Return m.WParam.ToInt32 = Keys.Return
            End If
        ElseIf m.Msg = WM_CHAR And TypeOf box Is DomainUpDown Then
            ' Mono's DomainUpDown, while marked as typed into (the designer's Text marks it), takes its selected text as
            ' the item typed so far and adds the key to it. A key typed after a press or after a key that types nothing
            ' starts a new item instead, as it replaces a selection from the start on Windows (Mono's box replaces one
            ' further on as Windows does).
            If Not Typing And edit.SelectionStart = 0 Then UserEdit.SetValue(box, False, Nothing)
            Typed = part
        End If
        Return False
    End Function

End Class

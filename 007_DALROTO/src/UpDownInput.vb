''' <summary>
''' What the program's number boxes (NumericUpDown, DomainUpDown) do on Windows, where the program's handlers pass an
''' edit on only while its box has the focus: a click on the arrows focuses the box, a typed value is taken on Tab
''' while the box still has the focus, and a DomainUpDown takes a typed item on Return. Mono's boxes focus nothing on
''' a click on their arrows, take a typed number only once the focus has gone, and never take a typed item (a Return
''' goes into the text); and a double-click in their text throws in Mono's word selection when the text is one
''' character. The program adds this filter as it starts (My.Application's Startup), so each mouse and key message
''' to a box comes here first.
''' </summary>
Friend Class UpDownInput
    Implements IMessageFilter

    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_LBUTTONDBLCLK As Integer = &H203
    ' The text of the box pressed last, and when: a press on it again within the double-click time is a double-click.
    Private LastPressed As Control
    Private LastPress As DateTime

    Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
        Dim part As Control = Control.FromHandle(m.HWnd)
        Dim box As UpDownBase = If(part Is Nothing, Nothing, TryCast(part.Parent, UpDownBase))
        If box Is Nothing Then Return False
        Dim edit As TextBox = box.Controls.OfType(Of TextBox).First
        If m.Msg = WM_LBUTTONDOWN Or m.Msg = WM_LBUTTONDBLCLK Then
            If part IsNot edit Then
                edit.Focus()
            Else
                Dim again As Boolean = part Is LastPressed AndAlso (DateTime.Now - LastPress).TotalMilliseconds <= SystemInformation.DoubleClickTime
                LastPressed = part
                LastPress = DateTime.Now
                ' Mono's text box would select the word itself; the number is selected whole here instead.
                If again Then edit.SelectAll()
                Return again
            End If
        ElseIf m.Msg = WM_KEYDOWN And (m.WParam.ToInt32 = Keys.Tab Or m.WParam.ToInt32 = Keys.Return) Then
            If TypeOf box Is NumericUpDown Then
                ' Reading the value takes the typed text.
                Dim value As Decimal = CType(box, NumericUpDown).Value
            Else
                Dim list As DomainUpDown = CType(box, DomainUpDown)
                For index As Integer = 0 To list.Items.Count - 1
                    If String.Equals(list.Items(index).ToString, list.Text, StringComparison.OrdinalIgnoreCase) Then list.SelectedIndex = index
                Next
                ' Mono's DomainUpDown would put the Return into its text.
                Return m.WParam.ToInt32 = Keys.Return
            End If
        End If
        Return False
    End Function

End Class

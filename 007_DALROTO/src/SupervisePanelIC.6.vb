' Part of a user control that declares callback signatures for dip changes, per-IC test clicks,
' log viewing and an LED toggle carrying a column and on/off state. It recolours the twelve dip
' spinners so that duplicate visible values show red. It also opens an error-code PDF from the
' application folder when the errors indicator is clicked.
Option Strict On
Option Explicit On 

Imports System.IO

Partial Public Class SupervisePanelIC
  Inherits System.Windows.Forms.UserControl

  Public Delegate Sub DipsChangedEventHandler()
  Public Delegate Sub TestIC1ClickedEventHandler()
  Public Delegate Sub TestIC2ClickedEventHandler()
  Public Delegate Sub TestIC3ClickedEventHandler()
  Public Delegate Sub TestIC4ClickedEventHandler()
  Public Delegate Sub TestIC5ClickedEventHandler()
  Public Delegate Sub TestIC6ClickedEventHandler()
  Public Delegate Sub TestIC7ClickedEventHandler()
  Public Delegate Sub TestIC8ClickedEventHandler()
  Public Delegate Sub TestIC9ClickedEventHandler()
  Public Delegate Sub TestIC10ClickedEventHandler()
  Public Delegate Sub TestIC11ClickedEventHandler()
  Public Delegate Sub TestIC12ClickedEventHandler()
  Public Delegate Sub ToggleICLEDButtonClickEventHandler(ByVal column As Byte, ByVal LEDOn As Boolean)
  Public Delegate Sub ViewLogButtonClickedEventHandler()

  ''' <summary>
  ''' Highlights a dip value red if a value is duplicated within the array of displayed dips
  ''' </summary>
  Private Sub ManageDipColors()
    Dim dips As NumericUpDown() = New NumericUpDown() {Dip1, Dip2, Dip3, Dip4, Dip5, Dip6, Dip7, Dip8, Dip9, Dip10, Dip11, Dip12}

    For Each this As NumericUpDown In dips
      ' Every dip is reset to black first, so a dip whose duplicate has since changed goes back to
      ' black.
      this.ForeColor = Color.Black

      If this.Visible Then
        For Each that As NumericUpDown In dips
          ' Hidden dips are skipped on both sides, and both members of a pair turn red; for
          ' example, Dip2 and Dip5 both set to 3.
          If this.Value = that.Value And this.Equals(that) = False And that.Visible Then
            this.ForeColor = Color.Red
          End If
        Next
      End If
    Next
  End Sub


  Private Sub ErrorsDetected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ErrorsDetected.Click

    Dim errorCodesPdf As String = Path.Combine(Application.StartupPath, "CalriLix Error Codes.pdf")

    ' When the file is missing, the user is shown the full path it looked for instead of the file
    ' being launched.
    If File.Exists(errorCodesPdf) Then

      Process.Start(errorCodesPdf)

    Else
      MsgBox("Unable to open file." & vbCrLf & "File does not exist: " & errorCodesPdf)

    End If
  End Sub
End Class

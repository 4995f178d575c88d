''' <summary>
''' The panel behind the tiles of the main canvas that shows the user's background picture
''' (SystemGroupCustomContainerControl.BackgroundPanel). Double buffered so that dragging tiles
''' over a large picture does not flicker.
''' </summary>
Public Class CustomPanel
    Inherits Panel

    Public Sub New()
        Me.DoubleBuffered = True
    End Sub
End Class

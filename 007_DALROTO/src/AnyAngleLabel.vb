''' <summary>
''' A Label whose text is turned by RotationAngle degrees about the label's centre. TextDirection
''' says which way a positive angle turns; TextOrientation Rotate turns the text as one line, the
''' other orientations draw it as a plain label.
''' </summary>
Public Class AnyAngleLabel
    Inherits System.Windows.Forms.Label

    Private _RotationAngle As Double = 0
    Public Property RotationAngle() As Double
        Get
            Return _RotationAngle
        End Get
        Set(ByVal value As Double)
            _RotationAngle = value
            Invalidate()
        End Set
    End Property

    Private _TextDirection As Direction = Direction.Clockwise
    Public Property TextDirection() As Direction
        Get
            Return _TextDirection
        End Get
        Set(ByVal value As Direction)
            _TextDirection = value
            Invalidate()
        End Set
    End Property

    Private _TextOrientation As Orientation = Orientation.Rotate
    Public Property TextOrientation() As Orientation
        Get
            Return _TextOrientation
        End Get
        Set(ByVal value As Orientation)
            _TextOrientation = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If _TextOrientation <> Orientation.Rotate Then
            MyBase.OnPaint(e)
            Exit Sub
        End If
        Dim g As Graphics = e.Graphics
        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
        ' GDI+ turns clockwise for a positive angle on screen.
        Dim Angle As Single = CSng(If(_TextDirection = Direction.Clockwise, _RotationAngle, -_RotationAngle))
        Dim TextSize As SizeF = g.MeasureString(Text, Font)
        g.TranslateTransform(Width / 2.0F, Height / 2.0F)
        g.RotateTransform(Angle)
        Using TextBrush As New SolidBrush(If(Enabled, ForeColor, SystemColors.GrayText))
            g.DrawString(Text, Font, TextBrush, -TextSize.Width / 2, -TextSize.Height / 2)
        End Using
        g.ResetTransform()
    End Sub

End Class

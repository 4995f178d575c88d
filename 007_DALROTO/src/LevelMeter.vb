' Draws a level meter control, vertical or horizontal, either as a plain red face with evenly
' spaced lines or as stop-light bands of green, yellow, orange and red split at configurable
' thresholds. The static face is cached in an offscreen bitmap that OnPaint builds on demand. Type
' and orientation changes, resizes and range changes discard the bitmap. Each paint draws that
' bitmap and then darkens the unlit segments with a semi-transparent black brush. The range and
' bulb size set the control's length along the meter axis. Level and Peak repaint only in the
' designer, so at runtime the caller must invalidate after updating them.
Partial Public Class LevelMeter

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The alpha is 30 / 100 * 255 = 76.5, which converts to Integer as 76, so the mask is
        ' black at about 30 percent opacity; the DisabledTransparency setter rebuilds the brush
        ' with the same formula.
        _DisabledTransparency = 30
        _TranspBrush = New SolidBrush(Color.FromArgb(_DisabledTransparency / 100 * 255, 0, 0, 0))

        ' Opaque skips background erasing, which works because OnPaint draws the full-size cached
        ' bitmap on every paint before masking.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.Opaque, True)

    End Sub

    Public Enum MeterTypes
        Plain = 1
        StopLight = 2
    End Enum

    Public Enum OrientationTypes
        Horizontal = 1
        Vertical = 2
    End Enum

    ''' <summary>
    ''' Thresholds in meter units where the bands change: green runs from MinimumValue up to green,
    ''' then yellow, then orange, and red ends at MaximumValue; DrawBitmap lays the bands out from
    ''' their differences in this order.
    ''' </summary>
    Public Class StopPoints
        Public green As Integer = -6
        Public yellow As Integer = 0
        Public orange As Integer = 3
    End Class


    ''' <summary>
    ''' Each scale unit takes BulbSize pixels plus one for its separator line, so one step is
    ''' BulbSize + 1 pixels.
    ''' </summary>
    Private _BulbSize As Integer = 1

    Private _MinimumValue As Integer = -60
    Private _MaximumValue As Integer = 12

    Private _MeterType As MeterTypes = MeterTypes.StopLight

    Private _Orientation As OrientationTypes = OrientationTypes.Vertical


    Private _ColorStopPoints As New StopPoints

    <System.ComponentModel.DefaultValue(GetType(Integer), "-6")> _
    Public Property ColorStopPointG() As Integer
        Get
            Return _ColorStopPoints.green
        End Get
        Set(ByVal Value As Integer)
            _ColorStopPoints.green = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Integer), "0")> _
   Public Property ColorStopPointY() As Integer
        Get
            Return _ColorStopPoints.yellow
        End Get
        Set(ByVal Value As Integer)
            _ColorStopPoints.yellow = Value
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Integer), "3")> _
Public Property ColorStopPointO() As Integer
        Get
            Return _ColorStopPoints.orange
        End Get
        Set(ByVal Value As Integer)
            _ColorStopPoints.orange = Value
        End Set
    End Property

    Private _Level As Integer = 30
    <System.ComponentModel.DefaultValue(GetType(Integer), "30")> _
    Public Property Level() As Integer
        Get
            Return _Level
        End Get
        Set(ByVal Value As Integer)
            ' Level and Peak only store the value; outside the designer nothing repaints until the
            ' caller invalidates the control.
            _Level = Value
            If Me.DesignMode Then Invalidate()
        End Set
    End Property

    Private _Peak As Integer = 30
    <System.ComponentModel.DefaultValue(GetType(Integer), "30")> _
    Public Property Peak() As Integer
        Get
            Return _Peak
        End Get
        Set(ByVal Value As Integer)
            _Peak = Value
            If Me.DesignMode Then Invalidate()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Integer), "30")> _
    Public Property DisabledTransparency() As Integer
        Get
            Return _DisabledTransparency
        End Get
        Set(ByVal Value As Integer)
            _DisabledTransparency = Value
            ' The old brush is disposed only after the replacement is assigned, so _TranspBrush
            ' never refers to a disposed brush.
            Dim oldBrush As Brush = _TranspBrush
            _TranspBrush = New SolidBrush(Color.FromArgb(_DisabledTransparency / 100 * 255, 0, 0, 0))
            If oldBrush IsNot Nothing Then oldBrush.Dispose()
            If Me.DesignMode Then Invalidate()
        End Set
    End Property

    Private _DisabledTransparency As Integer
    <System.ComponentModel.DefaultValue(GetType(Integer), "-60")> _
    Public Property MinimumValue() As Integer
        Get
            Return _MinimumValue
        End Get
        Set(ByVal Value As Integer)
            _MinimumValue = Value
            ' ResizeForBulbs changes Size, which raises SizeChanged; SizeChange then releases the
            ' cached bitmap so the new range gets redrawn.
            ResizeForBulbs()
            If Me.DesignMode Then Invalidate()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Integer), "12")> _
    Public Property MaximumValue() As Integer
        Get
            Return _MaximumValue
        End Get
        Set(ByVal Value As Integer)
            _MaximumValue = Value
            ResizeForBulbs()
            If Me.DesignMode Then Invalidate()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(Integer), "1")> _
    Public Property BulbSize() As Integer
        Get
            Return _BulbSize
        End Get
        Set(ByVal Value As Integer)
            _BulbSize = Value
            ResizeForBulbs()
            If Me.DesignMode Then Invalidate()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(MeterTypes), "MeterTypes.Stoplight")> _
    Public Property MeterType() As MeterTypes
        Get
            Return _MeterType
        End Get
        Set(ByVal Value As MeterTypes)
            _MeterType = Value
            ' Band layout depends on type and orientation, so the cached face is dropped and
            ' rebuilt by the next OnPaint.
            ReleaseBitmap()
            If Me.DesignMode Then Invalidate()
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(OrientationTypes), "LevelMeter.OrientationTypes.Vertical")> _
    Public Property Orientation() As OrientationTypes
        Get
            Return _Orientation
        End Get
        Set(ByVal Value As OrientationTypes)
            _Orientation = Value
            ReleaseBitmap()
            If Me.DesignMode Then Invalidate()
        End Set
    End Property

    Private Sub SizeChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ReleaseBitmap()

        ' Reassigning BulbSize runs ResizeForBulbs, which snaps the length back to the
        ' range-derived size; that second assignment matches the current size, so SizeChanged is
        ' not raised again and the handler does not recurse.
        Me.BulbSize = Me._BulbSize

    End Sub

    ''' <summary>
    ''' _OffscrBM is the cached face and is Nothing whenever it must be rebuilt; _TranspBrush is the
    ''' dark mask for unlit segments.
    ''' </summary>
    Private _OffscrBM As Bitmap
    Private _TranspBrush As Brush

    Private Sub ReleaseBitmap()
        If _OffscrBM IsNot Nothing Then
            _OffscrBM.Dispose()
            _OffscrBM = Nothing
        End If
    End Sub

    Private Sub LevelMeterDisposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        ReleaseBitmap()
        If _TranspBrush IsNot Nothing Then _TranspBrush.Dispose()
    End Sub

    ''' <summary>
    ''' A new bitmap is assigned without disposing the old one, so this relies on OnPaint calling it
    ''' only when _OffscrBM is Nothing.
    ''' </summary>
    Private Sub DrawBitmap()
        _OffscrBM = New Bitmap(Me.Width, Me.Height)
        Dim g As Graphics = Graphics.FromImage(_OffscrBM)

        Dim scaleSpacing, markEnd, axisEnd As Point
        ' In Plain mode the tick spacing divides the control's length into 35 parts regardless of
        ' the value range.
        If MeterType = LevelMeter.MeterTypes.Plain Then
            g.FillRectangle(Brushes.Red, Me.ClientRectangle)

            If Me.Orientation = OrientationTypes.Horizontal Then
                'Horizontal
                scaleSpacing = New Point(Me.Width / 35, 0)
                markEnd = New Point(0, 0)
                axisEnd = New Point(0, Me.Height)
            Else
                'Vertical
                scaleSpacing = New Point(0, Me.Height / 35)
                markEnd = New Point(0, 0)
                axisEnd = New Point(Me.Width, 0)
            End If
        ElseIf MeterType = MeterTypes.StopLight Then
            Dim rGreen, rYellow, rOrange, rRed As Rectangle
            ' Horizontal bands start where the previous one ends, measured from the left; the
            ' defaults (min -60, green -6, yellow 0, orange 3, max 12, BulbSize 1) give green
            ' 0-108, yellow 108-120, orange 120-126 and red 126-144.
            If Me.Orientation = OrientationTypes.Horizontal Then
                'Horiz
                rGreen = New Rectangle(0, 0, (_BulbSize + 1) * (_ColorStopPoints.green - _MinimumValue), Me.Height)
                rYellow = New Rectangle((_BulbSize + 1) * (_ColorStopPoints.green - _MinimumValue), 0, (_BulbSize + 1) * (_ColorStopPoints.yellow - _ColorStopPoints.green), Me.Height)
                rOrange = New Rectangle((_BulbSize + 1) * (_ColorStopPoints.yellow - _MinimumValue), 0, (_BulbSize + 1) * (_ColorStopPoints.orange - _ColorStopPoints.yellow), Me.Height)
                rRed = New Rectangle((_BulbSize + 1) * (_ColorStopPoints.orange - _MinimumValue), 0, (_BulbSize + 1) * (_MaximumValue - _ColorStopPoints.orange), Me.Height)

                scaleSpacing = New Point(_BulbSize + 1, 0)
                markEnd = New Point(0, 0)
                axisEnd = New Point(0, Me.Height)
            Else
                ' Vertical bands are flipped so red is at the top and offsets count down from
                ' MaximumValue; with the defaults, red covers 0-18, orange 18-24, yellow 24-36 and
                ' green 36-144.
                rGreen = New Rectangle(0, (_BulbSize + 1) * (_MaximumValue - _ColorStopPoints.green), Me.Width, (_BulbSize + 1) * (_ColorStopPoints.green - _MinimumValue))
                rYellow = New Rectangle(0, (_BulbSize + 1) * (_MaximumValue - _ColorStopPoints.yellow), Me.Width, (_BulbSize + 1) * (_ColorStopPoints.yellow - _ColorStopPoints.green))
                rOrange = New Rectangle(0, (_BulbSize + 1) * (_MaximumValue - _ColorStopPoints.orange), Me.Width, (_BulbSize + 1) * (_ColorStopPoints.orange - _ColorStopPoints.yellow))
                rRed = New Rectangle(0, 0, Me.Width, (_BulbSize + 1) * (_MaximumValue - _ColorStopPoints.orange))
                scaleSpacing = New Point(0, _BulbSize + 1)
                markEnd = New Point(0, 0)
                axisEnd = New Point(Me.Width, 0)
            End If
            g.FillRectangle(Brushes.Lime, rGreen)
            g.FillRectangle(Brushes.Yellow, rYellow)
            g.FillRectangle(Brushes.Orange, rOrange)
            g.FillRectangle(Brushes.Red, rRed)
        End If

        ' Width - 1 and Height - 1 are needed because DrawRectangle's outline extends one pixel
        ' past the given size.
        g.DrawRectangle(Pens.Black, 0, 0, Me.Width - 1, Me.Height - 1)

        Dim step1 As Integer
        ' markEnd and axisEnd start at opposite edges across the meter and move together by one
        ' step, so each line spans the full thickness at a bulb boundary.
        For step1 = 1 To (Math.Abs(_MaximumValue - _MinimumValue))
            markEnd = markEnd + CType(scaleSpacing, Size)
            axisEnd = axisEnd + CType(scaleSpacing, Size)
            g.DrawLine(Pens.Black, markEnd, axisEnd)
        Next

        g.Dispose()

    End Sub


    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)


        Dim g As Graphics = e.Graphics
        g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed


        If _OffscrBM Is Nothing Then
            DrawBitmap()
        End If

        g.DrawImage(_OffscrBM, 0, 0)

        Dim position As Integer

        If MeterType = MeterTypes.Plain Then
            ' Plain mode masks from position = -Level * (BulbSize + 1) to the far edge; the sum
            ' below is that product written out.
            Dim adjustedLevel As Integer = 0 - _Level
            Dim r As Rectangle
            If Me.Orientation = OrientationTypes.Horizontal Then
                position = CInt(Math.Floor((adjustedLevel * _BulbSize + adjustedLevel)))
                r = New Rectangle(position, 0, Me.Width - position, Me.Height)
            Else
                position = CInt(Math.Floor((adjustedLevel * _BulbSize + adjustedLevel)))
                r = New Rectangle(0, position, Me.Width, Me.Height - position)
            End If
            g.FillRectangle(_TranspBrush, r)
        ElseIf MeterType = MeterTypes.StopLight Then
            ' Subtracting MinimumValue turns meter values into bulb indices: with min -60, a Level
            ' of -20 is bulb 40 and a Peak of -10 is bulb 50.
            Dim adjustedPeak As Integer = _Peak - _MinimumValue
            Dim adjustedLevel As Integer = _Level - _MinimumValue

            Dim rPeak As Rectangle
            Dim rBlack As Rectangle

            If Me.Orientation = OrientationTypes.Horizontal Then

                ' Everything from the peak bulb to the right edge is masked. With BulbSize 1,
                ' Level -20 and Peak -10, rPeak starts at x 100 and rBlack spans 80 to 98, so the
                ' bulb at 98-100 stays lit between them.
                position = CInt(Math.Floor((adjustedPeak * _BulbSize + adjustedPeak)))
                rPeak = New Rectangle(position, 0, Me.Width - position, Me.Height)
                ' When Level is at or within one of Peak there is no gap, so an empty rectangle is
                ' used and FillRectangle draws nothing.
                If _Level < _Peak - 1 Then
                    Dim blackPosStart As Integer = CInt(Math.Floor(((adjustedPeak - 1) * _BulbSize + (adjustedPeak - 1))))
                    position = CInt(Math.Floor((adjustedLevel * _BulbSize + adjustedLevel)))
                    rBlack = New Rectangle(position, 0, blackPosStart - position, Me.Height)
                Else
                    rBlack = New Rectangle(0, 0, 0, 0)
                End If
            Else
                ' Vertical indices count from the top, so each is mirrored against the range: with
                ' min -60 and max 12, Peak -10 becomes 22 and Level -20 becomes 32.
                adjustedPeak = Math.Abs(_MaximumValue - _MinimumValue) - adjustedPeak
                adjustedLevel = Math.Abs(_MaximumValue - _MinimumValue) - adjustedLevel

                position = CInt(Math.Floor((adjustedPeak * _BulbSize + adjustedPeak)))
                rPeak = New Rectangle(0, 0, Me.Width, position)
                If _Level < _Peak - 1 Then
                    ' Continuing the example, rPeak covers the top 44 pixels; the gap mask starts
                    ' one bulb lower at 46 and is i = 32 - 22 - 1 = 9 bulbs (18 pixels) tall,
                    ' ending at the level's edge at 64, so the bulb at 44-46 stays lit.
                    Dim blackPosStart As Integer = CInt(Math.Floor(((adjustedPeak + 1) * _BulbSize + (adjustedPeak + 1))))
                    Dim i As Integer = CInt(adjustedLevel - adjustedPeak - 1)
                    position = CInt(Math.Floor((i * _BulbSize + i)))
                    rBlack = New Rectangle(0, blackPosStart, Me.Width, position)
                Else
                    rBlack = New Rectangle(0, 0, 0, 0)
                End If

            End If

            g.FillRectangle(_TranspBrush, rPeak)
            g.FillRectangle(_TranspBrush, rBlack)
        End If

    End Sub

    ''' <summary>
    ''' The control's length is r steps of BulbSize + 1 pixels plus one pixel for the closing
    ''' border; a range of 72 with BulbSize 1 gives 145. Only the length along the meter axis
    ''' changes, and the thickness is kept.
    ''' </summary>
    Private Sub ResizeForBulbs()
        Dim r As Integer
        r = Math.Abs(_MaximumValue - _MinimumValue)
        If _Orientation = LevelMeter.OrientationTypes.Horizontal Then
            'Horiz
            Size = New Size(r + 1 + (r * _BulbSize), Me.Height)
        Else
            Size = New Size(Me.Width, r + 1 + (r * _BulbSize))
        End If
    End Sub
End Class

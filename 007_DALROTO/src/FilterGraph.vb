''' <summary>
''' Plots a set of audio filters as magnitude curves over 20 Hz to 20 kHz, with dB and frequency
''' captions drawn around the plot. The outer control keeps one counter per filter kind. Each Add
''' method increments its counter and has the nested FilterChart in Chart create a child curve
''' control named by kind and number, such as EQ1 or LowPass2, and the chart's indexers later look
''' curves up by that name. Each curve samples its response at one shared frequency sequence into a
''' path and a Response array. FilterChart.OnPaint draws the grid, refreshes every curve, draws the
''' un-bypassed ones that Display selects, and last rebuilds the summation line from those arrays.
''' New curves start bypassed, so a curve is neither drawn nor summed until its Bypass is cleared.
''' </summary>
Public Class FilterGraph

  ''' <summary>
  ''' These counters number new curves: each Add method at the bottom increments one before naming
  ''' its curve, so names start at 1 and, since nothing here decreases them, a number is not handed
  ''' out twice by one FilterGraph.
  ''' </summary>
  Private _EQs As Integer = 0
  Private _HighShelves As Integer = 0
  Private _LowShelves As Integer = 0
  Private _HighPasses As Integer = 0
  Private _LowPasses As Integer = 0

    ''' <summary>
    ''' Font of the rotated dB caption drawn in OnPaint. Setting AxisLabelFont repaints this
    ''' control, so the caption is measured and placed again with the new font.
    ''' </summary>
    Private _LabelFont As New Font("Times New Roman", 10)
    ''' <summary>
    ''' The designer converts this string to a Font and compares it with the current value to decide
    ''' whether the property needs serialising.
    ''' </summary>
    <System.ComponentModel.DefaultValue(GetType(Font), "Times New Roman, 10pt")> _
    Public Property AxisLabelFont() As Font
        Get
            Return _LabelFont
        End Get
        Set(ByVal value As Font)
            _LabelFont = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Font of the dB step numbers and the frequency labels. Its Height also sets how far each dB
    ''' number is lifted so that it centres on its grid line.
    ''' </summary>
    Private _MarkerFont As New Font("Microsoft Sans Serif", 6.5!, FontStyle.Regular, GraphicsUnit.Point)
    <System.ComponentModel.DefaultValue(GetType(Font), "Microsoft Sans Serif, 6.5pt")> _
    Public Property AxisMarkerFont() As Font
        Get
            Return _MarkerFont
        End Get
        Set(ByVal value As Font)
            _MarkerFont = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Gives callers the inner chart, so they can reach its indexers, Display, the scale properties
    ''' and the curve objects themselves.
    ''' </summary>
    Public ReadOnly Property DisplayChart() As FilterGraph.FilterChart
        Get
            Return Chart
        End Get
    End Property

    ''' <summary>
    ''' Plot area. It holds one child control per curve plus a summation line, all docked to fill
    ''' it, and does all of their drawing itself in OnPaint. ResponsePosition and FrequencyPosition
    ''' map dB to y and hertz to x. FrequencyPosition reads BigRect, which only OnPaint sets, so
    ''' curve positions match the chart only after it has painted at its current size.
    ''' </summary>
    Public Class FilterChart
        Inherits UserControl

#Region "UI Properties"
        Private _linecolor As Color
        <System.ComponentModel.DefaultValue(GetType(Color), "Color.Black")> _
        Public Property LineColor() As Color
            Get
                Return _linecolor
            End Get
            Set(ByVal value As Color)
                _linecolor = value
                ' Outside design mode the setter only stores the colour; the grid picks it up on
                ' the chart's next repaint. LineWidth and DBrange below behave the same way.
                If Me.DesignMode Then Me.Invalidate()
            End Set
        End Property

        Private _linewidth As Integer = 1
        <System.ComponentModel.DefaultValue(GetType(Integer), "1")> _
        Public Property LineWidth() As Integer
            Get
                Return _linewidth
            End Get
            Set(ByVal value As Integer)
                _linewidth = value
                If Me.DesignMode Then Me.Invalidate()
            End Set
        End Property

        Private _DBrange As Integer = 24
        <System.ComponentModel.DefaultValue(GetType(Integer), "24")> _
        Public Property DBrange() As Integer
            Get
                Return _DBrange
            End Get
            Set(ByVal value As Integer)
                _DBrange = value
                ' DBrange is the half-span of the scale: the top edge is +DBrange and the bottom
                ' edge −DBrange. DBstep must divide it, but that check runs only when DBstep
                ' itself is set.
                If Me.DesignMode Then Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Bit flags of the curve kinds to draw. All is 1 + 2 + 4 = 7, and values can be combined
        ''' with Or: PEQ Or Shelf = 3 shows EQs and shelves but hides pass curves. The summation
        ''' line ignores this setting.
        ''' </summary>
        Public Enum DisplayMode
            All = PEQ + Pass + Shelf
            PEQ = 1
            Shelf = 2
            Pass = 4
        End Enum
        ''' <summary>
        ''' The default shows only the EQ curves.
        ''' </summary>
        Private _Display As DisplayMode = DisplayMode.PEQ
        <System.ComponentModel.DefaultValue(GetType(DisplayMode), "PEQ")> _
        Public Property Display() As DisplayMode
            Get
                Return _Display
            End Get
            Set(ByVal value As DisplayMode)
                _Display = value
                ' Always repaints, unlike the scale and line properties, which repaint at once
                ' only in design mode.
                Me.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' 0 means no EQ is selected; EQ numbers start at 1.
        ''' </summary>
        Private _SelectedEQ As Integer = 0
        Property SelectedEQ() As Integer
            Get
                Return _SelectedEQ
            End Get
            Set(ByVal value As Integer)
                ' The old selection drops back to 55 and the new one rises to 90. Transparency is
                ' the brush alpha in percent, so 90 gives alpha CInt(0.9 × 255) = 230 and 55 gives
                ' 140. A number with no EQ curve makes EQ return Nothing, and the assignment then
                ' throws.
                If _SelectedEQ > 0 Then Me.EQ(_SelectedEQ).Transparency = 55
                _SelectedEQ = value
                If _SelectedEQ > 0 Then Me.EQ(_SelectedEQ).Transparency = 90
            End Set
        End Property

#End Region

#Region "AddGraph Methods"

        ''' <summary>
        ''' Four decades, 10 Hz to 100 kHz, laid across the chart so that 20 Hz and 20 kHz fall on
        ''' its edges. OnPaint recomputes it on every paint, and both frequency helpers scale into
        ''' it.
        ''' </summary>
        Private BigRect As Rectangle

        ''' <summary>
        ''' The summation line is the first child added. OnPaint finds it by type rather than by
        ''' position, so later curves can be added in any order.
        ''' </summary>
        Public Sub New()

            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            Me.SetStyle(ControlStyles.UserPaint, True)

            AddSummationLine()

        End Sub

        ''' <summary>
        ''' Default indexer, so chart(n) returns the curve named "EQ" &amp; n, numbered in the order
        ''' AddEQ was called. The Controls string lookup yields Nothing when no child has that name.
        ''' </summary>
        Default Public ReadOnly Property EQ(ByVal GraphNum As Integer) As EQGraph
            Get
                Return DirectCast(Me.Controls("EQ" & CStr(GraphNum)), EQGraph)
            End Get
        End Property

        ''' <summary>
        ''' The shelf and pass lookups default to number 1, the first curve of their kind, and like
        ''' EQ they return Nothing for a number that was never added.
        ''' </summary>
        Public ReadOnly Property LowShelf(Optional ByVal LSNum As Integer = 1) As LowShelfGraph
            Get
                Return DirectCast(Me.Controls("LowShelf" & CStr(LSNum)), LowShelfGraph)
            End Get
        End Property

        Public ReadOnly Property HighShelf(Optional ByVal HSNum As Integer = 1) As HighShelfGraph
            Get
                Return DirectCast(Me.Controls("HighShelf" & CStr(HSNum)), HighShelfGraph)
            End Get
        End Property

        Public ReadOnly Property LowPass(Optional ByVal LPNum As Integer = 1) As LowPassGraph
            Get
                Return DirectCast(Me.Controls("LowPass" & CStr(LPNum)), LowPassGraph)
            End Get
        End Property

        Public ReadOnly Property HighPass(Optional ByVal HPNum As Integer = 1) As HighPassGraph
            Get
                Return DirectCast(Me.Controls("HighPass" & CStr(HPNum)), HighPassGraph)
            End Get
        End Property

#Region "Separate DBstep and DBrange"
        Private _DBstep As Integer = 4
        <System.ComponentModel.DefaultValue(GetType(Integer), "4")> _
        Public Property DBstep() As Integer
            Get
                Return _DBstep
            End Get
          Set(ByVal value As Integer)
            ' A step is kept only if it divides DBrange exactly. With DBrange 24 the values 1, 2,
            ' 3, 4, 6, 8, 12 and 24 are accepted, and 5 is ignored without error. 0 throws
            ' DivideByZeroException from the integer Mod. This keeps the grid loop and the dB
            ' labels landing on both +DBrange and −DBrange.
            If Me.DBrange Mod value = 0 Then
              _DBstep = value
            End If
            If Me.DesignMode Then Me.Invalidate()
          End Set
        End Property
#End Region


        ''' <summary>
        ''' Creates the curve, names it for the indexers and docks it over the whole chart. Nothing
        ''' here checks for an existing name, so unique numbers depend on the FilterGraph counters.
        ''' </summary>
        Friend Sub AddEQGraph(ByVal EQNum As Integer, ByVal Bandwidth As Double, ByVal Gain As Double, ByVal Frequency As Integer)
            Dim EQ As New EQGraph(Bandwidth, Gain, Frequency)
            EQ.Name = "EQ" & CStr(EQNum)
            EQ.Dock = DockStyle.Fill
            Me.Controls.Add(EQ)
        End Sub

        ''' <summary>
        ''' Same pattern as AddEQGraph. Shelves take frequency before gain, the order their
        ''' constructors expect.
        ''' </summary>
        Friend Sub AddLowShelf(ByVal LowShelfNum As Integer, ByVal Frequency As Integer, ByVal gain As Double)
            Dim LowShelf As New LowShelfGraph(Frequency, gain)
            LowShelf.Name = "LowShelf" & CStr(LowShelfNum)
            LowShelf.Dock = DockStyle.Fill
            Me.Controls.Add(LowShelf)
        End Sub

        Friend Sub AddHighShelf(ByVal HighShelfNum As Integer, ByVal Frequency As Integer, ByVal gain As Double)
            Dim HighShelf As New HighShelfGraph(Frequency, gain)
            HighShelf.Name = "HighShelf" & CStr(HighShelfNum)
            HighShelf.Dock = DockStyle.Fill
            Me.Controls.Add(HighShelf)
        End Sub

        ''' <summary>
        ''' Type and Order are passed through unchanged. Type must be one of the strings that
        ''' CalculateResponse matches, or the curve stays flat at 0 dB.
        ''' </summary>
        Friend Sub AddLowPass(ByVal LowPassNum As Integer, ByVal Type As String, ByVal Frequency As Integer, ByVal Order As Integer)
            Dim LowPass As New LowPassGraph(Type, Frequency, Order)
            LowPass.Name = "LowPass" & CStr(LowPassNum)
            LowPass.Dock = DockStyle.Fill
            Me.Controls.Add(LowPass)
        End Sub

        Friend Sub AddHighPass(ByVal HighPassNum As Integer, ByVal Type As String, ByVal Frequency As Integer, ByVal Order As Integer)
            Dim HighPass As New HighPassGraph(Type, Frequency, Order)
            HighPass.Name = "HighPass" & CStr(HighPassNum)
            HighPass.Dock = DockStyle.Fill
            Me.Controls.Add(HighPass)
        End Sub

        ''' <summary>
        ''' The single SummationLine, named Summation. It takes no counter number and has no indexer
        ''' of its own.
        ''' </summary>
        Private Sub AddSummationLine()
            Dim SumLine As New SummationLine
            SumLine.Name = "Summation"
            SumLine.Dock = DockStyle.Fill
            Me.Controls.Add(SumLine)
        End Sub

#End Region

#Region "Painting"
        ''' <summary>
        ''' Draws the grid, then every un-bypassed curve of the kinds Display selects, then the
        ''' summation line on top. The curves are transparent children, so this drawing shows
        ''' through them.
        ''' </summary>
        ''' <summary>
        ''' The chart is see-through onto its owner's colour only: the owner's axis labels, drawn
        ''' around the chart, are not painted into it. An owner that is see-through itself (the
        ''' panels lay the FilterGraph over their art) leaves the chart on black, the FilterGraph's
        ''' own colour: a see-through fill would leave the old curves under a redrawn one.
        ''' </summary>
        Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)
            ' An alpha below 255 covers Color.Transparent (alpha 0) as well as partly see-through
            ' colours.
            Using Back As New SolidBrush(If(Parent Is Nothing OrElse Parent.BackColor.A < 255, Color.Black, Parent.BackColor))
                e.Graphics.FillRectangle(Back, ClientRectangle)
            End Using
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            ' The chart shows the three decades from 20 Hz to 20 kHz, so the four decades from
            ' 10 Hz that FrequencyPosition spreads over BigRect reach past both edges.
            Dim Decade As Single = Me.Width / 3.0F
            ' For a chart 300 pixels wide, Decade = 100, X = CInt(−30.1) = −30 and the width is
            ' 401. FrequencyPosition then puts 20 Hz at about x 0.1 and 20 kHz at about 300, the
            ' right edge.
            BigRect = New Rectangle(CInt(-Math.Log10(2) * Decade), 0, CInt(4 * Decade) + 1, Me.Height)

            Using GridPen As New Pen(_linecolor, _linewidth)
                ' One horizontal line per DBstep from the bottom to the top. With the defaults 24
                ' and 4 that is 13 lines, −24, −20 … +24, and the 0 dB line falls at mid-height.
                For dB As Integer = -_DBrange To _DBrange Step _DBstep
                    g.DrawLine(GridPen, 0, ResponsePosition(dB), Me.Width, ResponsePosition(dB))
                Next
                ' Vertical lines at 1 to 9 times each decade start, trimmed to the visible range:
                ' 20 to 90, 100 to 900, 1000 to 9000, then 10000 and 20000.
                For Each DecadeStart As Integer In New Integer() {10, 100, 1000, 10000}
                    For Multiple As Integer = 1 To 9
                        Dim Freq As Integer = DecadeStart * Multiple
                        If Freq >= 20 And Freq <= 20000 Then g.DrawLine(GridPen, FrequencyPosition(Freq), 0, FrequencyPosition(Freq), Me.Height)
                    Next
                Next
            End Using

            ' The For Each casts every child to Filters, so any other kind of control added to
            ' Controls would throw InvalidCastException here.
            Dim Sum As Filters = Nothing
            For Each Curve As Filters In Me.Controls
                ' Kind starts as Pass, so LowPassGraph, HighPassGraph and any other Filters not
                ' matched below are treated as pass curves.
                Dim Kind As DisplayMode = DisplayMode.Pass
                If TypeOf Curve Is SummationLine Then
                    ' The sum is held back until this loop has refreshed every other curve's
                    ' Response array.
                    Sum = Curve
                    Continue For
                ElseIf TypeOf Curve Is EQGraph Then
                    Kind = DisplayMode.PEQ
                ElseIf TypeOf Curve Is LowShelfGraph Or TypeOf Curve Is HighShelfGraph Then
                    Kind = DisplayMode.Shelf
                End If
                ' The sum reads the responses of every un-bypassed curve, shown or not.
                If Curve.NeedsRefresh Then Curve.RefreshPath()
                ' Bitmask test: a curve is drawn only when its Kind bit is set in Display.
                If Not Curve.Bypass And (_Display And Kind) = Kind Then Curve.Draw(g)
            Next
            If Sum IsNot Nothing Then
                ' The sum is forced to rebuild on every paint because its inputs are the other
                ' curves' arrays, and a change there does not set the sum's own flag.
                Sum.NeedsRefresh = True
                Sum.Draw(g)
            End If
        End Sub
#End Region

#Region "Resp to Position routines, also Freq to posn"
        Public Function ResponsePosition(ByVal RespToFind As Single) As Single
            ' Linear dB scale with 0 dB at mid-height. For Height 193 and DBrange 24 this is y =
            ' 96 − 4 × dB, so +24 dB gives 0, −24 dB gives 192 and +6 dB gives 72. Values beyond
            ' ±DBrange land outside the control.
            Return (Me.Height - 1) / 2 - RespToFind * ((Me.Height - 1) / (_DBrange * 2))
        End Function

        Public Function ResponseFromPosition(ByVal posn As Single) As Single
            ' Inverse of ResponsePosition: with the same numbers, y 72 gives (96 − 72) / 4 = 6 dB.
            Return ((Me.Height - 1) / 2 - posn) / ((Me.Height - 1) / (_DBrange * 2))
        End Function

        Public Function FrequencyPosition(ByVal FreqToFind As Integer) As Single
            Dim FreqAs1to10 As Single = FreqToFind / 10
            ' Dividing by 10 gives 10 Hz a log of 0, and each decade adds a quarter of BigRect's
            ' width. For example, 1 kHz gives log10(100) = 2, half of BigRect's width right of
            ' BigRect.X.
            Return BigRect.X + Math.Log10(FreqAs1to10) * ((BigRect.Width - 1) / 4)
        End Function

        Public Function FrequencyFromPosition(ByVal posn As Single) As Integer

            ' Inverse of FrequencyPosition. With BigRect X −30 and width 401, position 170 gives
            ' 10^(1 + 4 × 200 / 400) = 1000. The Double from ^ is converted to Integer on return,
            ' so fractional hertz are rounded.
            Return 10 ^ (1 + 4 * (posn - BigRect.X) / (BigRect.Width - 1))

        End Function
#End Region

#Region "Filters"

        ''' <summary>
        ''' Base class of every curve control. It holds the sampled path, the per-sample responses
        ''' and the refresh flag, and leaves RefreshPath, Draw and the response formula to each
        ''' kind. Subclasses set _Refresh when a parameter changes, and the path is rebuilt lazily
        ''' in Draw or when the chart refreshes the curve.
        ''' </summary>
        Public MustInherit Class Filters
            Inherits UserControl

            ''' <summary>
            ''' Curves start bypassed: they are not drawn and are left out of the sum until a caller
            ''' sets Bypass to False.
            ''' </summary>
            Protected _Bypass As Boolean = True
            Property Bypass() As Boolean
                Get
                    Return _Bypass
                End Get
                Set(ByVal value As Boolean)
                    ' Only a real change marks the path stale and repaints the chart.
                    If _Bypass <> value Then
                        _Bypass = value
                        _Refresh = True
                        If Me.Visible Then Me.Invalidate()
                    End If
                End Set
            End Property

            ''' <summary>
            ''' RefreshPath disposes and rebuilds _graphPath each time. _brush fills EQ curves and
            ''' _pen outlines the other kinds.
            ''' </summary>
            Protected _graphPath As System.Drawing.Drawing2D.GraphicsPath
            Protected _brush As System.Drawing.SolidBrush
            Protected _pen As System.Drawing.Pen
            ''' <summary>
            ''' True at construction, so the first Draw or chart paint builds the path.
            ''' </summary>
            Protected _Refresh As Boolean = True
            ''' <summary>
            ''' Holds one response per sampled frequency, in sample order from 20 Hz. SummationLine
            ''' adds these arrays index by index, so every kind must sample the same frequency
            ''' sequence. The array is Nothing until RefreshPath first runs.
            ''' </summary>
            Protected _Response() As Double
            Public ReadOnly Property Response() As Double()
                Get
                    Return _Response
                End Get
            End Property

            ''' <summary>
            ''' Public so that FilterChart.OnPaint can force the summation line to rebuild.
            ''' </summary>
            Public Property NeedsRefresh() As Boolean
                Get
                    Return _Refresh
                End Get
                Set(ByVal value As Boolean)
                    _Refresh = value
                End Set
            End Property

            Public MustOverride Sub RefreshPath()
            ''' <summary>
            ''' Receives the chart's Graphics: curves paint onto the chart's surface, not onto their
            ''' own controls.
            ''' </summary>
            Protected Friend MustOverride Sub Draw(ByRef g As Graphics)

            ''' <summary>
            ''' The chart draws every curve (FilterChart.OnPaint), and the curves on top show that
            ''' drawing through: a changed curve has the chart and its curves repainted.
            ''' </summary>
            Public Shadows Sub Invalidate()
                ' With no parent the call does nothing. Passing True repaints the chart's children
                ' as well.
                If Parent IsNot Nothing Then Parent.Invalidate(True)
            End Sub


#Region "Bessel R values"

            ' These are the R values for a zero gain (ie, 0 delay) filter design process
            ' Bessel values taken from http://www.rane.com/note170.html.
            ' 0dB () listed first, then 3,6,9,12,15,18,21,24dB
            Protected Bessel_R_minus3() As Double = {0, 1, 0.7344008871, 0.5695823537, 0.473055319, 0.4119616014, 0.3699052404, 0.3387852752, 0.3145032642}
            Protected Bessel_R_minus6() As Double = {0, 0.5773502692, 0.5058299712, 0.4124480612, 0.3464976033, 0.3008282922, 0.2683441713, 0.2443748483, 0.2259597827}
            ''' <summary>
            ''' The Bessel routines below read this table, indexed by filter order 1 to 8, with a
            ''' placeholder 0 at index 0.
            ''' </summary>
            Protected Bessel_R_phasematch() As Double = {0, 1, 0.5773502692, 0.4030076571, 0.3086066999, 0.2496411504, 0.2093977333, 0.1802208568, 0.1581178777}
            Protected Bessel_R_none() As Double = {0, 1, 1, 1, 1, 1, 1, 1, 1}

#End Region


            ''' <summary>
            ''' The function has no body, so the base returns 0 at every frequency. SummationLine
            ''' inherits it unchanged.
            ''' </summary>
            Protected Friend Overridable Function CalculateResponse(ByVal curFreq As Double) As Double

            End Function

        End Class

        ''' <summary>
        ''' Peaking EQ curve, drawn as a translucent filled shape between its response and the 0 dB
        ''' line.
        ''' </summary>
        Public Class EQGraph
            Inherits Filters

            ''' <summary>
            ''' Field initializers run before this body, so the brush uses the default Transparency
            ''' of 60 and the colour Blue: alpha CInt(0.6 × 255) = 153.
            ''' </summary>
            Sub New(ByVal NewBandwidth As Double, ByVal NewGain As Double, ByVal NewFrequency As Integer)

                _Bandwidth = NewBandwidth
                _Gain = NewGain
                _Frequency = NewFrequency
                Me.BackColor = Color.Transparent

                Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
                Me.SetStyle(ControlStyles.UserPaint, True)
                Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
                Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
                _brush = New SolidBrush(Color.FromArgb(CInt((_Transparency / 100) * 255), _Color.R, _Color.G, _Color.B))

            End Sub

            Private _Bandwidth As Double
            Property Bandwidth() As Double
                Get
                    Return _Bandwidth
                End Get
                Set(ByVal value As Double)
                    ' Like Gain and Frequency below, only a changed value marks the path stale and
                    ' repaints.
                    If _Bandwidth <> value Then
                        _Bandwidth = value
                        _Refresh = True
                        If Me.Visible Then Me.Invalidate()
                    End If
                End Set
            End Property

            Private _Gain As Double
            Property Gain() As Double
                Get
                    Return _Gain
                End Get
                Set(ByVal value As Double)
                    If _Gain <> value Then
                        _Gain = value
                        _Refresh = True
                        If Me.Visible Then Me.Invalidate()
                    End If
                End Set
            End Property

            Private _Frequency As Integer
            Property Frequency() As Integer
                Get
                    Return _Frequency
                End Get
                Set(ByVal value As Integer)
                    If _Frequency <> value Then
                        _Frequency = value
                        _Refresh = True
                        If Me.Visible Then Me.Invalidate()
                    End If
                End Set
            End Property

            ''' <summary>
            ''' The brush alpha as a percentage, so higher values are more opaque. Values outside 1
            ''' to 100 are ignored without error.
            ''' </summary>
            Private _Transparency As Integer = 60
            Public Property Transparency() As Integer
                Get
                    Return _Transparency
                End Get
                Set(ByVal value As Integer)
                    If value > 0 And value <= 100 Then
                        _Transparency = value
                        If Not _brush Is Nothing Then _brush.Dispose()
                        _brush = New SolidBrush(Color.FromArgb(CInt((_Transparency / 100) * 255), _Color.R, _Color.G, _Color.B))
                        ' Until the first path exists nothing has been drawn yet, so the repaint
                        ' is skipped.
                        If Not _graphPath Is Nothing Then Me.Invalidate()
                    End If
                End Set
            End Property

            Private _Color As Color = Color.Blue
            Public Property Color() As Color
                Get
                    Return _Color
                End Get
                Set(ByVal value As Color)
                    _Color = value
                    ' No repaint is requested here; the new colour appears on the chart's next
                    ' paint.
                    _brush = New SolidBrush(Color.FromArgb(CInt((_Transparency / 100) * 255), _Color.R, _Color.G, _Color.B))
                End Set
            End Property

            ''' <summary>
            ''' Left empty so the control paints nothing of its own; the chart draws this curve
            ''' through Draw.
            ''' </summary>
            Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

            End Sub

            ''' <summary>
            ''' Samples from 20 Hz upward, maps each response through the chart's scales, and closes
            ''' the outline on the 0 dB line so that FillPath shades the area between the curve and
            ''' 0 dB.
            ''' </summary>
            Public Overrides Sub RefreshPath()
                If Not _graphPath Is Nothing Then _graphPath.Dispose()
                _graphPath = New Drawing2D.GraphicsPath

                Dim curResponse As Double
                Dim curFreq As Double
                Dim CurrentPoint As PointF
                Dim PreviousPoint As PointF
                ' The parent must be a FilterChart or the cast fails. Its current size and BigRect
                ' fix every point of the path.
                Dim FilterArea As FilterChart = CType(Me.Parent, FilterChart)
                curFreq = 20
                ' Every curve kind starts at 20 Hz with step 3. 20 + 3 × 6660 = 20000, so the
                ' sequence lands exactly on 20000, where Exit While stops it.
                Dim stepsize As Integer = 3
                Dim Responses As New List(Of Double)


                While curFreq <= 20000
                    If Math.Truncate(Math.Log10(curFreq)).Equals(Math.Log10(curFreq)) Then stepsize *= 10
                    curResponse = Me.CalculateResponse(curFreq)
                    Responses.Add(curResponse)
                    CurrentPoint = New PointF(FilterArea.FrequencyPosition(curFreq), FilterArea.ResponsePosition(curResponse))

                    ' A nonzero first sample is joined from the chart's left edge on the 0 dB
                    ' line, so the shape rises from the baseline.
                    If (curResponse <> 0) And curFreq = 20 Then
                        PreviousPoint = New PointF(0, FilterArea.ResponsePosition(0))
                    ElseIf (curResponse <> 0) And curFreq = 20000 Then
                        PreviousPoint = New PointF(FilterArea.Width, FilterArea.ResponsePosition(0))
                        _graphPath.AddLine(CurrentPoint, PreviousPoint)
                        CurrentPoint = New PointF(0, FilterArea.ResponsePosition(0))
                    End If

                    _graphPath.AddLine(PreviousPoint, CurrentPoint)
                    PreviousPoint = CurrentPoint
                    If curFreq = 20000 Then Exit While
                    curFreq += stepsize
                End While

                ' The responses are kept for the summation line, one per sample.
                _Response = Responses.ToArray
                _Refresh = False
            End Sub


            Protected Friend Overrides Sub Draw(ByRef g As Graphics)
                ' A stale path is rebuilt first, so Draw works even if the chart has not yet
                ' refreshed this curve.
                If _Refresh Then RefreshPath()

                ' Antialiasing is set on the chart's shared Graphics and stays on for everything
                ' drawn after it.
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                ' A zero-gain EQ is not drawn, though its Response array still feeds the sum while
                ' it is not bypassed.
                If _Gain <> 0 Then g.FillPath(_brush, _graphPath)

            End Sub


            Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
                Get
                    Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
                    cp.ExStyle = cp.ExStyle Or 32
                    Return cp
                End Get
            End Property

            Protected Friend Overrides Function CalculateResponse(ByVal curFreq As Double) As Double

                ' This code will only work for centre freq, 20Hz to 20kHz, -20dB to 0dB, bandwidth 0.01 to 5 octaves
                ' Even with these limits accuracy will not be as good as brick wall filtering. Best stick within
                ' following limits for freq, +/- 2 octaves.

                Dim B2 As Double
                Dim F0r As Double
                Dim Numerator As Double
                Dim Denominator1 As Double
                ' Denominator1 starts as the centre angular frequency ω0, and Denominator2 as Q,
                ' taken from the bandwidth in octaves. One octave gives Q = 1 / (1.414 − 0.707) ≈
                ' 1.414. Ga is then Gain × ω0 / Q.
                Denominator1 = 2 * Math.PI * _Frequency
                Dim Denominator2 As Double
                Denominator2 = 1 / ((2 ^ (_Bandwidth / 2)) - (2 ^ -(_Bandwidth / 2)))
                Dim req As Double
                req = Denominator2 / Denominator1
                Dim Ga As Double
                Ga = _Gain / req
                F0r = 2 * Math.PI * curFreq
                ' The result is Ga × ω / √((ω0² − ω²)² + (ω0·ω / Q)²), a band-pass magnitude
                ' scaled to give exactly Gain at the centre: at ω = ω0 the root is ω0² / Q, so the
                ' result is Ga × Q / ω0 = Gain. Denominator1 and Denominator2 are reused for the
                ' damping and root terms.
                Numerator = (Denominator1 ^ 2 - F0r ^ 2) ^ 2
                Denominator1 = ((Denominator1 * F0r) / Denominator2) ^ 2
                Denominator2 = Math.Sqrt(Numerator + Denominator1)
                B2 = F0r / Denominator2 * Ga

                CalculateResponse = B2
            End Function

        End Class

        ''' <summary>
        ''' Low-shelf curve, drawn as a 3-pixel line in maroon unless Color is set.
        ''' </summary>
        Public Class LowShelfGraph
            Inherits Filters

            Private _Gain As Double
            Private _Frequency As Integer

            Sub New(ByVal NewFrequency As Integer, ByVal NewGain As Double)
                _Gain = NewGain
                _Frequency = NewFrequency
                Me.BackColor = Color.Transparent

                Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
                Me.SetStyle(ControlStyles.UserPaint, True)
                Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
                Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
                _pen = New Pen(_Color, 3)
            End Sub

            ''' <summary>
            ''' Unlike the EQ setters, the shelf and pass setters mark a refresh and repaint even
            ''' when the value has not changed.
            ''' </summary>
            Public Overloads Property Gain() As Double
                Get
                    Return _Gain
                End Get
                Set(ByVal value As Double)
                    _Gain = value
                    _Refresh = True
                    If Me.Visible Then Me.Invalidate()
                End Set
            End Property

            Public Overloads Property Frequency() As Integer
                Get
                    Return _Frequency
                End Get
                Set(ByVal value As Integer)
                    _Frequency = value
                    _Refresh = True
                    If Me.Visible Then Me.Invalidate()
                End Set
            End Property

            Private _Color As Color = Color.Maroon
            Public Overloads Property Color() As Color
                Get
                    Return _Color
                End Get
                Set(ByVal value As Color)
                    _Color = value
                    _pen = New Pen(_Color, 3)
                End Set
            End Property

            ''' <summary>
            ''' Builds an open polyline over the same samples as EQGraph, with no closing edges,
            ''' because shelves are stroked rather than filled.
            ''' </summary>
            Public Overrides Sub RefreshPath()
                If Not _graphPath Is Nothing Then _graphPath.Dispose()
                _graphPath = New Drawing2D.GraphicsPath

                Dim curResponse As Double
                Dim curFreq As Double
                Dim CurrentPoint As PointF
                Dim PreviousPoint As PointF
                Dim FilterArea As FilterChart = CType(Me.Parent, FilterChart)
                curFreq = 20
                Dim stepsize As Integer = 3
                Dim Responses As New List(Of Double)

                While curFreq <= 20000
                    If Math.Truncate(Math.Log10(curFreq)).Equals(Math.Log10(curFreq)) Then stepsize *= 10
                    curResponse = Me.CalculateResponse(curFreq)
                    CurrentPoint = New PointF(FilterArea.FrequencyPosition(curFreq), FilterArea.ResponsePosition(curResponse))
                    Responses.Add(curResponse)
                    ' The first sample starts PreviousPoint on itself, so the first AddLine is a
                    ' zero-length segment.
                    If curFreq = 20 Then PreviousPoint = CurrentPoint

                    _graphPath.AddLine(PreviousPoint, CurrentPoint)
                    PreviousPoint = CurrentPoint
                    If curFreq = 20000 Then Exit While
                    curFreq += stepsize
                End While

                _Response = Responses.ToArray
                _Refresh = False

            End Sub

            Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

            End Sub

            Protected Friend Overrides Sub Draw(ByRef g As Graphics)
                If _Refresh Then RefreshPath()

                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                ' Drawn only for nonzero gain; a zero-gain shelf returns 0 dB at every sample
                ' anyway.
                If _Gain <> 0 Then g.DrawPath(_pen, _graphPath)

            End Sub


            Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
                Get
                    Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
                    cp.ExStyle = cp.ExStyle Or 32
                    Return cp
                End Get
            End Property

            Protected Friend Overrides Function CalculateResponse(ByVal curFreq As Double) As Double
                Dim Resp As Double

                Dim BLT_a As Double
                Dim BLT_w0 As Double
                Dim BLT_K As Double

                BLT_w0 = 2 * Math.PI
                BLT_w0 *= _Frequency
                BLT_a = 2 * Math.PI
                BLT_a *= curFreq
                BLT_K = (10 ^ (Math.Abs(_Gain) / 20))

                ' With K = 10^(|Gain| / 20) and x = (f / f0)², this returns ±10·log10((K² + x) /
                ' (1 + x)). Far below f0 it tends to |Gain|, far above it to 0, and at f0 it is
                ' about half: Gain 6 gives 10·log10((3.98 + 1) / 2) ≈ 3.96 dB. The sign comes back
                ' through |Gain| / Gain, which is why Gain 0 is handled first, since 0 / 0 is NaN.
                If _Gain = 0 Then Resp = 0 Else Resp = (Math.Abs(_Gain) / Gain) * 10 * Math.Log10(((BLT_K ^ 2 + (BLT_a ^ 2 / BLT_w0 ^ 2)) / (1 + (BLT_a ^ 2 / BLT_w0 ^ 2))))


                CalculateResponse = Resp

            End Function


        End Class

        Public Class HighShelfGraph
            Inherits Filters

            Private _Gain As Double
            Private _Frequency As Integer

            Sub New(ByVal NewFrequency As Integer, ByVal NewGain As Double)
                _Gain = NewGain
                _Frequency = NewFrequency
                Me.BackColor = Color.Transparent

                Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
                Me.SetStyle(ControlStyles.UserPaint, True)
                Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
                Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
                _pen = New Pen(_Color, 3)
            End Sub

            Public Overloads Property Gain() As Double
                Get
                    Return _Gain
                End Get
                Set(ByVal value As Double)
                    _Gain = value
                    _Refresh = True
                    If Me.Visible Then Me.Invalidate()
                End Set
            End Property

            Public Overloads Property Frequency() As Integer
                Get
                    Return _Frequency
                End Get
                Set(ByVal value As Integer)
                    _Frequency = value
                    _Refresh = True
                    If Me.Visible Then Me.Invalidate()
                End Set
            End Property

            Private _Color As Color = Color.Gold
            Public Overloads Property Color() As Color
                Get
                    Return _Color
                End Get
                Set(ByVal value As Color)
                    _Color = value
                    _pen = New Pen(_Color, 3)
                End Set
            End Property

            Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

            End Sub

            Public Overrides Sub RefreshPath()
                If Not _graphPath Is Nothing Then _graphPath.Dispose()
                _graphPath = New Drawing2D.GraphicsPath

                Dim curResponse As Double
                Dim curFreq As Double
                Dim CurrentPoint As PointF
                Dim PreviousPoint As PointF
                Dim FilterArea As FilterChart = CType(Me.Parent, FilterChart)
                curFreq = 20
                Dim stepsize As Integer = 3
                Dim Responses As New List(Of Double)


                While curFreq <= 20000
                    If Math.Truncate(Math.Log10(curFreq)).Equals(Math.Log10(curFreq)) Then stepsize *= 10
                    curResponse = Me.CalculateResponse(curFreq)
                    Responses.Add(curResponse)
                    CurrentPoint = New PointF(FilterArea.FrequencyPosition(curFreq), FilterArea.ResponsePosition(curResponse))
                    If curFreq = 20 Then PreviousPoint = CurrentPoint

                    _graphPath.AddLine(PreviousPoint, CurrentPoint)
                    PreviousPoint = CurrentPoint
                    If curFreq = 20000 Then Exit While
                    curFreq += stepsize
                End While

                _Response = Responses.ToArray
                _Refresh = False

            End Sub

            Protected Friend Overrides Sub Draw(ByRef g As Graphics)
                If _Refresh Then RefreshPath()

                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                If _Gain <> 0 Then g.DrawPath(_pen, _graphPath)

            End Sub


            Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
                Get
                    Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
                    cp.ExStyle = cp.ExStyle Or 32
                    Return cp
                End Get
            End Property

            Protected Friend Overrides Function CalculateResponse(ByVal curFreq As Double) As Double
                Dim Resp As Double

                Dim BLT_a As Double
                Dim BLT_w0 As Double
                Dim BLT_K As Double

                BLT_w0 = 2 * Math.PI
                BLT_w0 *= _Frequency
                BLT_a = 2 * Math.PI
                BLT_a *= curFreq
                BLT_K = (10 ^ (Math.Abs(_Gain) / 20))

                ' Mirror of the low shelf: (1 + K²x) / (1 + x) tends to 0 dB far below f0 and to
                ' |Gain| far above it, and Gain 6 again gives ≈ 3.96 dB at f0.
                If _Gain = 0 Then Resp = 0 Else Resp = (Math.Abs(_Gain) / Gain) * 10 * Math.Log10(((1 + (BLT_K ^ 2 * (BLT_a ^ 2 / BLT_w0 ^ 2))) / (1 + (BLT_a ^ 2 / BLT_w0 ^ 2))))


                CalculateResponse = Resp

            End Function


        End Class

        ''' <summary>
        ''' Low-pass curve whose formula is picked by the Type string. Unlike the shelves, it is
        ''' drawn whatever its Gain, and Gain does not enter its response.
        ''' </summary>
        Public Class LowPassGraph
            Inherits Filters

            Private _Gain As Double
            Private _Frequency As Integer

            Sub New(ByVal NewType As String, ByVal NewFrequency As Integer, ByVal NewOrder As Integer)

                _Gain = 0
                _Frequency = NewFrequency
                _Type = NewType
                _Order = NewOrder
                Me.BackColor = Color.Transparent

                Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
                Me.SetStyle(ControlStyles.UserPaint, True)
                Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
                Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
                _pen = New Pen(_Color, 3)
            End Sub

            Private _Color As Color = Color.Pink
            Public Overloads Property Color() As Color
                Get
                    Return _Color
                End Get
                Set(ByVal value As Color)
                    _Color = value
                    _pen = New Pen(_Color, 3)
                End Set
            End Property

            Public Overloads Property Gain() As Double
                Get
                    Return _Gain
                End Get
                Set(ByVal value As Double)
                    _Gain = value
                    _Refresh = True
                    If Me.Visible Then Me.Invalidate()
                End Set
            End Property

            Public Overloads Property Frequency() As Integer
                Get
                    Return _Frequency
                End Get
                Set(ByVal value As Integer)
                    _Frequency = value
                    _Refresh = True
                    If Me.Visible Then Me.Invalidate()
                End Set
            End Property

            Private _Type As String
            Public Property Type() As String
                Get
                    Return _Type
                End Get
                Set(ByVal value As String)
                    _Type = value
                    _Refresh = True
                    If Me.Visible Then Me.Invalidate()
                End Set
            End Property

            Private _Order As Integer
            ''' <summary>
            ''' Stored as an Integer but exposed as a String; CInt throws on text that is not a
            ''' number.
            ''' </summary>
            Public Property Order() As String
                Get
                    Return CStr(_Order)
                End Get
                Set(ByVal value As String)
                    _Order = CInt(value)
                    _Refresh = True
                    If Me.Visible Then Me.Invalidate()
                End Set
            End Property

            Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

            End Sub

            Public Overrides Sub RefreshPath()
                If Not _graphPath Is Nothing Then _graphPath.Dispose()
                _graphPath = New Drawing2D.GraphicsPath

                Dim curResponse As Double
                Dim curFreq As Double
                Dim CurrentPoint As PointF
                Dim PreviousPoint As PointF
                Dim FilterArea As FilterChart = CType(Me.Parent, FilterChart)
                curFreq = 20
                Dim stepsize As Integer = 3
                Dim Responses As New List(Of Double)


                While curFreq <= 20000
                    If Math.Truncate(Math.Log10(curFreq)).Equals(Math.Log10(curFreq)) Then stepsize *= 10
                    curResponse = Me.CalculateResponse(curFreq)
                    CurrentPoint = New PointF(FilterArea.FrequencyPosition(curFreq), FilterArea.ResponsePosition(curResponse))
                    Responses.Add(curResponse)
                    If curFreq = 20 Then PreviousPoint = CurrentPoint

                    _graphPath.AddLine(PreviousPoint, CurrentPoint)
                    PreviousPoint = CurrentPoint
                    If curFreq = 20000 Then Exit While
                    curFreq += stepsize
                End While

                _Response = Responses.ToArray
                _Refresh = False
            End Sub

            Protected Friend Overrides Sub Draw(ByRef g As Graphics)
                If _Refresh Then RefreshPath()

                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                g.DrawPath(_pen, _graphPath)

            End Sub


            Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
                Get
                    Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
                    cp.ExStyle = cp.ExStyle Or 32
                    Return cp
                End Get
            End Property


            Protected Friend Overrides Function CalculateResponse(ByVal curFreq As Double) As Double
                Dim Resp As Double
                ' Type must match one of these strings exactly; any other value gives a flat 0 dB
                ' response.
                Select Case _Type
                    Case "Bessel"
                        Resp = CalculateBesselResponse(curFreq, _Frequency, _Order)

                        'For Bessel filters, to calculate the response you also need R (see bessel r phasematch and bessel r -6dB) so pass r through.

                    Case "Butterworth"
                        Resp = CalculateButterworthResponse(curFreq, _Frequency, _Order)
                    Case "Linkwitz-Riley"
                        Resp = CalculateLRResponse(curFreq, _Frequency, _Order)
                    Case Else
                        Resp = 0
                End Select
                Return Resp
            End Function

            Private Function CalculateButterworthResponse(ByVal curFreq As Double, ByVal centerFreq As Double, ByVal order As Double) As Double
                Dim Afreq As Double
                Afreq = (curFreq / centerFreq)

                ' Butterworth magnitude 1 / √(1 + x^(2n)) in dB, with x = f / fc. It is −3.01 dB
                ' at fc for any order, and order 2 at 2·fc gives 20·log10(1 / √17) ≈ −12.3 dB.
                Return 20 * Math.Log10(1 / (Math.Sqrt(1 + (Afreq ^ (2 * order)))))
            End Function
            'Linkwitz Riley, two cascaded Butterworth filters, double the order (e.g. order for second order butterworth = 2, so for first order linkwitz riley = 2^2=4)
            Private Function CalculateLRResponse(ByVal curFreq As Double, ByVal centerFreq As Double, ByVal order As Double) As Double
                Dim Afreq As Double
                Dim Alevel As Double

                Afreq = (curFreq / centerFreq)
                ' Odd orders are rounded up, then halved to the Butterworth order whose square is
                ' taken. Orders 3 and 4 both become n = 2, giving 20·log10(0.5) ≈ −6.02 dB at fc,
                ' twice the Butterworth dB at every frequency.
                If order Mod 2 <> 0 Then order += 1
                order /= 2
                Alevel = 1 / (Math.Sqrt(1 + (Afreq ^ (2 * order))))

                Return 20 * Math.Log10(Alevel ^ 2)
            End Function

            Private Function CalculateBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double, ByVal order As Double) As Double

                ' Reference 1 'Design of Bessel Filters Using Pole Locations' from http://www.ieee.org/
                ' Reference 2 from http://www.rane.com/note170.html

                ' For all zero gain filters requested compensate frequency for r at -3, -6, phase match etc (Reference 2)
                curFreq *= 1 / (Bessel_R_phasematch(order))

                ' The frequency has already been divided by the order's table entry; order 2
                ' scales f by 1 / 0.577 ≈ 1.73. The table has nine entries, so an order above 8
                ' throws IndexOutOfRangeException at that lookup, before this Select is reached.
                Select Case order
                    Case 1 'First order bessel
                        Return CalculateFirstOrderBesselResponse(curFreq, centerFreq)
                    Case 2 'Second order bessel 
                        Return CalculateSecondOrderBesselResponse(curFreq, centerFreq)
                    Case 3 'Third order bessel 
                        Return CalculateThirdOrderBesselResponse(curFreq, centerFreq)
                    Case 4 'Fourth order bessel
                        Return CalculateFourthOrderBesselResponse(curFreq, centerFreq)
                    Case 5 'Fifth order bessel 
                        Return CalculateFifthOrderBesselResponse(curFreq, centerFreq)
                    Case 6 'Sixth order bessel 
                        Return CalculateSixthOrderBesselResponse(curFreq, centerFreq)
                    Case 7 'Seventh order bessel 
                        Return CalculateSeventhOrderBesselResponse(curFreq, centerFreq)
                    Case 8 'Eighth order bessel
                        Return CalculateEighthOrderBesselResponse(curFreq, centerFreq)

                    Case Else 'First order bessel by default
                        Return CalculateFirstOrderBesselResponse(curFreq, centerFreq)
                End Select

            End Function

            Private Function CalculateFirstOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)

                ' Single pole: 1 / √(1 + x²), which is −3.01 dB at x = 1.
                Return 20 * Math.Log10(1 / (Math.Sqrt(Afreq ^ 2 + 1)))
            End Function

            Private Function CalculateSecondOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                ' Magnitude of 3 / (s² + 3s + 3) at s = jx: |3 − x² + 3jx|² expands to x⁴ + 3x² +
                ' 9. The numerator 3 is the constant term, so x = 0 gives 0 dB, and x = 1 gives
                ' 20·log10(3 / √13) ≈ −1.60 dB.
                Return 20 * Math.Log10(3 / (Math.Sqrt(Afreq ^ 4 + 3 * Afreq ^ 2 + 9)))
    End Function

            Private Function CalculateThirdOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)

                ' Same form for the cubic: 225 = 15², so the response is again 0 dB at x = 0. The
                ' higher orders below keep this pattern, with 11025 = 105², 893025 = 945² and
                ' 108056025 = 10395² as their last terms.
                Return 20 * Math.Log10(15 / (Math.Sqrt((Afreq ^ 6) + 6 * (Afreq ^ 4) + 45 * (Afreq ^ 2) + 225)))
      End Function

            Private Function CalculateFourthOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                Return 20 * Math.Log10(105 / (Math.Sqrt((Afreq ^ 8) + 10 * (Afreq ^ 6) + 135 * (Afreq ^ 4) + 1575 * (Afreq ^ 2) + 11025)))
    End Function

            Private Function CalculateFifthOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                Return 20 * Math.Log10(945 / (Math.Sqrt((Afreq ^ 10) + 15 * (Afreq ^ 8) + 315 * (Afreq ^ 6) + 6300 * (Afreq ^ 4) + 99225 * (Afreq ^ 2) + 893025)))
      End Function

            Private Function CalculateSixthOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                Return 20 * Math.Log10(10395 / (Math.Sqrt((Afreq ^ 12) + 21 * (Afreq ^ 10) + 630 * (Afreq ^ 8) + 18900 * (Afreq ^ 6) + 496125 * (Afreq ^ 4) + (9823275 * (Afreq ^ 2)) + 108056025)))

    End Function

            Private Function CalculateSeventhOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                ' Orders seven and eight give the real and imaginary parts of the polynomial at s
                ' = jx rather than the expanded square. The numerator equals the real part's
                ' constant, so x = 0 is still 0 dB.
                Return 20 * Math.Log10(135135 / (Math.Sqrt((3150 * Afreq ^ 4 - 28 * Afreq ^ 6 - 62370 * Afreq ^ 2 + 135135) ^ 2 + (378 * Afreq ^ 5 - Afreq ^ 7 + 135135 * Afreq - 17325 * Afreq ^ 3) ^ 2)))
    End Function

            Private Function CalculateEighthOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                Return 20 * Math.Log10(2027025 / (Math.Sqrt((Afreq ^ 8 - 630 * Afreq ^ 6 + 51975 * Afreq ^ 4 - 945945 * Afreq ^ 2 + 2027025) ^ 2 + (6930 * Afreq ^ 5 - 36 * Afreq ^ 7 - 270270 * Afreq ^ 3 + 2027025 * Afreq) ^ 2)))
      End Function

        End Class

        ''' <summary>
        ''' High-pass counterpart of LowPassGraph, with the same Type strings, order handling and
        ''' drawing; only the response formulas differ.
        ''' </summary>
        Public Class HighPassGraph
            Inherits Filters

            Private _Gain As Double
            Private _Frequency As Integer

            Sub New(ByVal NewType As String, ByVal NewFrequency As Integer, ByVal NewOrder As Integer)

                _Gain = 0
                _Frequency = NewFrequency
                _Type = NewType
                _Order = NewOrder
                Me.BackColor = Color.Transparent

                Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
                Me.SetStyle(ControlStyles.UserPaint, True)
                Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
                Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
                _pen = New Pen(_Color, 3)
            End Sub

            Private _Color As Color = Color.Pink
            Public Overloads Property Color() As Color
                Get
                    Return _Color
                End Get
                Set(ByVal value As Color)
                    _Color = value
                    _pen = New Pen(_Color, 3)
                End Set
            End Property

            Public Overloads Property Gain() As Double
                Get
                    Return _Gain
                End Get
                Set(ByVal value As Double)
                    _Gain = value
                    _Refresh = True
                    If Me.Visible Then Me.Invalidate()
                End Set
            End Property

            Public Overloads Property Frequency() As Integer
                Get
                    Return _Frequency
                End Get
                Set(ByVal value As Integer)
                    _Frequency = value
                    _Refresh = True
                    If Me.Visible Then Me.Invalidate()
                End Set
            End Property

            Private _Type As String
            Public Property Type() As String
                Get
                    Return _Type
                End Get
                Set(ByVal value As String)
                    _Type = value
                    _Refresh = True
                    If Me.Visible Then Me.Invalidate()
                End Set
            End Property

            Private _Order As Integer
            Public Property Order() As String
                Get
                    Return CStr(_Order)
                End Get
                Set(ByVal value As String)
                    _Order = CInt(value)
                    _Refresh = True
                    If Me.Visible Then Me.Invalidate()
                End Set
            End Property

            Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

            End Sub

            Public Overrides Sub RefreshPath()
                If Not _graphPath Is Nothing Then _graphPath.Dispose()
                _graphPath = New Drawing2D.GraphicsPath

                Dim curResponse As Double
                Dim curFreq As Double
                Dim CurrentPoint As PointF
                Dim PreviousPoint As PointF
                Dim FilterArea As FilterChart = CType(Me.Parent, FilterChart)
                curFreq = 20
                Dim stepsize As Integer = 3
                Dim Responses As New List(Of Double)


                While curFreq <= 20000
                    If Math.Truncate(Math.Log10(curFreq)).Equals(Math.Log10(curFreq)) Then stepsize *= 10
                    curResponse = Me.CalculateResponse(curFreq)
                    CurrentPoint = New PointF(FilterArea.FrequencyPosition(curFreq), FilterArea.ResponsePosition(curResponse))
                    Responses.Add(curResponse)
                    If curFreq = 20 Then PreviousPoint = CurrentPoint

                    _graphPath.AddLine(PreviousPoint, CurrentPoint)
                    PreviousPoint = CurrentPoint
                    If curFreq = 20000 Then Exit While
                    curFreq += stepsize
                End While

                _Response = Responses.ToArray
                _Refresh = False
            End Sub

            Protected Friend Overrides Sub Draw(ByRef g As Graphics)
                If _Refresh Then RefreshPath()

                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                g.DrawPath(_pen, _graphPath)

            End Sub


            Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
                Get
                    Dim cp As System.Windows.Forms.CreateParams = MyBase.CreateParams
                    cp.ExStyle = cp.ExStyle Or 32
                    Return cp
                End Get
            End Property


            'We can't just mirror the low pass since we're actually looking at the absolute phase and voltage, not detla numbers.
            Protected Friend Overrides Function CalculateResponse(ByVal curFreq As Double) As Double
                Dim Resp As Double

                Select Case _Type
                    Case "Bessel"
                        Resp = CalculateBesselResponse(curFreq, _Frequency, _Order)
                    Case "Butterworth"
                        Resp = CalculateButterworthResponse(curFreq, _Frequency, _Order)
                    Case "Linkwitz-Riley"
                        Resp = CalculateLRResponse(curFreq, _Frequency, _Order)
                    Case Else
                        Resp = 0
                End Select
                Return Resp
            End Function

            Private Function CalculateButterworthResponse(ByVal curFreq As Double, ByVal centerFreq As Double, ByVal order As Double) As Double
                Dim Afreq As Double
                Afreq = (curFreq / centerFreq)

                ' High-pass Butterworth x^n / √(1 + x^(2n)), also −3.01 dB at fc. Order 2 at fc /
                ' 2 gives 20·log10(0.25 / √1.0625) ≈ −12.3 dB, mirroring the low-pass example.
                Return 20 * Math.Log10(Afreq ^ order / (Math.Sqrt(1 + (Afreq ^ (2 * order)))))
            End Function
            'Linkwitz Riley, two cascaded Butterworth filters, double the order (e.g. order for second order butterworth = 2, so for first order linkwitz riley = 2^2=4)
            Private Function CalculateLRResponse(ByVal curFreq As Double, ByVal centerFreq As Double, ByVal order As Double) As Double
                Dim Afreq As Double
                Dim Alevel As Double

                Afreq = (curFreq / centerFreq)
                ' Same rounding and halving of order as the low-pass Linkwitz-Riley, applied to
                ' the high-pass Butterworth term.
                If order Mod 2 <> 0 Then order += 1
                order /= 2
                Alevel = Afreq ^ order / (Math.Sqrt(1 + (Afreq ^ (2 * order))))

                Return 20 * Math.Log10(Alevel ^ 2)
            End Function


            Private Function CalculateBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double, ByVal order As Double) As Double

                ' Reference 1 'Design of Bessel Filters Using Pole Locations' from http://www.ieee.org/
                ' Reference 2 from http://www.rane.com/note170.html

                ' For all zero gain filters requested compensate frequency for r at -3, -6, phase match etc (Reference 2)
                curFreq *= Bessel_R_phasematch(order)

                ' Here the frequency has been multiplied by the table entry rather than divided,
                ' and the same nine-entry limit on order applies.
                Select Case order
                    Case 1 'First order bessel
                        Return CalculateFirstOrderBesselResponse(curFreq, centerFreq)
                    Case 2 'Second order bessel 
                        Return CalculateSecondOrderBesselResponse(curFreq, centerFreq)
                    Case 3 'Third order bessel 
                        Return CalculateThirdOrderBesselResponse(curFreq, centerFreq)
                    Case 4 'Fourth order bessel
                        Return CalculateFourthOrderBesselResponse(curFreq, centerFreq)
                    Case 5 'Fifth order bessel 
                        Return CalculateFifthOrderBesselResponse(curFreq, centerFreq)
                    Case 6 'Sixth order bessel 
                        Return CalculateSixthOrderBesselResponse(curFreq, centerFreq)
                    Case 7 'Seventh order bessel 
                        Return CalculateSeventhOrderBesselResponse(curFreq, centerFreq)
                    Case 8 'Eighth order bessel
                        Return CalculateEighthOrderBesselResponse(curFreq, centerFreq)

                    Case Else 'First order bessel by default
                        Return CalculateFirstOrderBesselResponse(curFreq, centerFreq)
                End Select

            End Function

            Private Function CalculateFirstOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)

                ' x / √(x² + 1): 0 dB far above the corner and −3.01 dB at x = 1.
                Return 20 * Math.Log10(Afreq / (Math.Sqrt(Afreq ^ 2 + 1)))
            End Function

            Private Function CalculateSecondOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                ' The highest-power coefficient of the polynomial is the numerator. At x = 1 this
                ' gives 3 / √(4 + 9) ≈ −1.60 dB, matching the low-pass second order, and the ratio
                ' tends to 1, or 0 dB, as x grows.
                Return 20 * Math.Log10(3 * (Afreq ^ 2) / (Math.Sqrt((1 - 3 * (Afreq ^ 2)) ^ 2 + (3 * Afreq) ^ 2)))
            End Function

            Private Function CalculateThirdOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                ' For every high-pass order, the leading denominator term equals the numerator
                ' N·x^n (15x³ here, from the imaginary part), so the response tends to 0 dB well
                ' above the corner.
                Return 20 * Math.Log10(15 * (Afreq ^ 3) / (Math.Sqrt((1 - 15 * (Afreq ^ 2)) ^ 2 + (6 * Afreq - 15 * (Afreq ^ 3)) ^ 2)))
      End Function

            Private Function CalculateFourthOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                Return 20 * Math.Log10(105 * Afreq ^ 4 / (Math.Sqrt((1 - 45 * Afreq ^ 2 + 105 * Afreq ^ 4) ^ 2 + (10 * Afreq - 105 * Afreq ^ 3) ^ 2)))
      End Function

            Private Function CalculateFifthOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                Return 20 * Math.Log10(945 * Afreq ^ 5 / (Math.Sqrt((1 - 105 * Afreq ^ 2 + 945 * Afreq ^ 4) ^ 2 + (15 * Afreq - 420 * Afreq ^ 3 + 945 * Afreq ^ 5) ^ 2)))
      End Function

            Private Function CalculateSixthOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                Return 20 * Math.Log10(10395 * Afreq ^ 6 / (Math.Sqrt((1 - 210 * Afreq ^ 2 + 4725 * Afreq ^ 4 - 10395 * Afreq ^ 6) ^ 2 + (21 * Afreq - 1260 * Afreq ^ 3 + 10395 * Afreq ^ 5) ^ 2)))
      End Function

            Private Function CalculateSeventhOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                Return 20 * Math.Log10(135135 * Afreq ^ 7 / (Math.Sqrt((1 - 378 * Afreq ^ 2 + 17325 * Afreq ^ 4 - 135135 * Afreq ^ 6) ^ 2 + (28 * Afreq - 3150 * Afreq ^ 3 + 62370 * Afreq ^ 5 - 135135 * Afreq ^ 7) ^ 2)))
      End Function

            Private Function CalculateEighthOrderBesselResponse(ByVal curFreq As Double, ByVal centerFreq As Double) As Double
                'ref 1
                Dim Afreq As Double

                Afreq = (curFreq / centerFreq)
                Return 20 * Math.Log10(2027025 * Afreq ^ 8 / (Math.Sqrt((1 - 630 * Afreq ^ 2 + 51975 * Afreq ^ 4 - 945945 * Afreq ^ 6 + 2027025 * Afreq ^ 8) ^ 2 + (36 * Afreq - 6930 * Afreq ^ 3 + 270270 * Afreq ^ 5 - 2027025 * Afreq ^ 7) ^ 2)))
        End Function

        End Class

        ''' <summary>
        ''' White 4-pixel line giving, at each sample, the sum of every un-bypassed curve's
        ''' responses; it has no response formula of its own.
        ''' </summary>
        Public Class SummationLine
            Inherits Filters

            Sub New()
                Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
                Me.SetStyle(ControlStyles.UserPaint, True)
                Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
                ' Pen width 4, one pixel wider than the other curves' pens.
                _pen = New Pen(_Color, 4)
            End Sub

            Private _Color As Color = Color.White
            Public Overloads Property Color() As Color
                Get
                    Return _Color
                End Get
                Set(ByVal value As Color)
                    _Color = value
                    _pen = New Pen(_Color, 4)
                End Set
            End Property

            Public Overrides Sub RefreshPath()
                If Not _graphPath Is Nothing Then _graphPath.Dispose()
                _graphPath = New Drawing2D.GraphicsPath

                Dim tmpFilter As Filters
                Dim curResponse As Double
                Dim curFreq As Double
                Dim PreviousPoint As PointF
                Dim CurrentPoint As PointF
                Dim FilterArea As FilterChart = CType(Me.Parent, FilterChart)
                curFreq = 20
                Dim stepsize As Integer = 3
                ' index walks the shared sample sequence, so each curve's Response(index) is its
                ' value at curFreq.
                Dim index As Integer = 0

                While curFreq <= 20000

                    If Math.Truncate(Math.Log10(curFreq)).Equals(Math.Log10(curFreq)) Then stepsize *= 10

                    curResponse = 0
                    ' Every child of the chart is read, the sum itself included; it starts
                    ' bypassed and is skipped unless its Bypass is cleared. An un-bypassed curve
                    ' needs a filled array here, which is why FilterChart.OnPaint refreshes all
                    ' curves first.
                    For Each tmpFilter In Me.Parent.Controls
                        ' Adding decibel values corresponds to multiplying the curves' linear
                        ' gains, the way cascaded stages combine.
                        If tmpFilter.Bypass = False Then curResponse += tmpFilter.Response(index)
                    Next
                    CurrentPoint = New PointF(FilterArea.FrequencyPosition(curFreq), FilterArea.ResponsePosition(curResponse))
                    If curFreq = 20 Then PreviousPoint = CurrentPoint
                    _graphPath.AddLine(PreviousPoint, CurrentPoint)
                    PreviousPoint = CurrentPoint
                    If curFreq = 20000 Then Exit While
                    curFreq += stepsize
                    index += 1
                End While

                _Refresh = False
            End Sub

            Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

            End Sub

            ''' <summary>
            ''' FilterChart.OnPaint calls this after all other curves, so the sum lies on top of
            ''' them.
            ''' </summary>
            Protected Friend Overrides Sub Draw(ByRef g As Graphics)

                If _Refresh Then RefreshPath()

                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                g.DrawPath(_pen, _graphPath)
            End Sub

            Public Const WM_NCHITTEST As Integer = &H84
            Public Const HTTRANSPARENT As Integer = (-1)
            Protected Overrides ReadOnly Property CreateParams() As CreateParams
                Get
                    Dim cp As CreateParams = MyBase.CreateParams
                    cp.ExStyle = cp.ExStyle Or 32
                    Return cp
                End Get
            End Property

            Protected Overrides Sub WndProc(ByRef m As Message)
                ' Answering the hit test with HTTRANSPARENT makes this window transparent to the
                ' mouse, so clicks pass to the window beneath instead of stopping on this
                ' full-size overlay.
                If m.Msg = WM_NCHITTEST Then
                    m.Result = CType(HTTRANSPARENT, IntPtr)
                Else
                    MyBase.WndProc(m)
                End If

            End Sub

        End Class

#End Region


    End Class

    ''' <summary>
    ''' The counter is incremented first, then the curve is created, so the first EQ is named EQ1
    ''' and Chart(1) returns it.
    ''' </summary>
    Public Sub AddEQ(ByVal Bandwidth As Double, ByVal Gain As Double, ByVal Frequency As Integer)
        _EQs += 1
        Chart.AddEQGraph(_EQs, Bandwidth, Gain, Frequency)
    End Sub
    Public Sub AddLowShelf(ByVal Frequency As Integer, ByVal Gain As Double)
        _LowShelves += 1
        Chart.AddLowShelf(_LowShelves, Frequency, Gain)
    End Sub
    Public Sub AddHighShelf(ByVal Frequency As Integer, ByVal Gain As Double)
        _HighShelves += 1
        Chart.AddHighShelf(_HighShelves, Frequency, Gain)
    End Sub
    Public Sub AddLowPass(ByVal Type As String, ByVal Frequency As Integer, ByVal Order As Integer)
        _LowPasses += 1
        Chart.AddLowPass(_LowPasses, Type, Frequency, Order)
    End Sub
    Public Sub AddHighPass(ByVal Type As String, ByVal Frequency As Integer, ByVal Order As Integer)
        _HighPasses += 1
        Chart.AddHighPass(_HighPasses, Type, Frequency, Order)
    End Sub


    ''' <summary>
    ''' Draws the captions around Chart in this control's ForeColor: the rotated dB caption left of
    ''' the chart, the dB numbers down its left edge, and five frequency labels under its bottom
    ''' edge. Every position comes from Chart's Location and size, so the chart must leave room to
    ''' its left and below it.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics

        ' One brush in ForeColor serves all the captions and is disposed at the end of the method.
        Dim backBrush As New SolidBrush(Me.ForeColor)

        g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAliasGridFit

        ' draw on dB axis label rotated 90 degrees
        Dim direction As Double = 90 * (Math.PI / 180)
        ' After a −90° rotation a point (x, y) lands on screen at (y, −x). The TopLeft below
        ' therefore puts the caption at x = Chart.X minus the width of "+123" and centres it on
        ' VerticalCenter, reading upward.
        g.RotateTransform(-90)

        Dim VerticalCenter As Double = Chart.Location.Y + (Chart.Height / 2)
        Dim SizeOfLabel As SizeF = g.MeasureString("dB", _LabelFont)
        Dim TopLeft As New Point(-(VerticalCenter + (SizeOfLabel.Width / 2)), Chart.Location.X - g.MeasureString("+123", _LabelFont).Width)

        g.DrawString("dB", _LabelFont, backBrush, TopLeft)

        ' Reset so that the dB numbers and frequency labels below are drawn unrotated.
        g.ResetTransform()

        ' Grid work
        Dim StepsPerLabel As Integer = 2
        Dim Offset As Size
        Dim TopLeft2 As Point

        Dim CurrVal As Integer = Chart.DBrange
        ' Pixel height of one DBstep: Height 193 with the defaults gives 193 / (48 / 4) ≈ 16.08.
        Dim CellH As Single = Chart.Height / ((2 * Chart.DBrange) / Chart.DBstep)

        ' Lifting by half the marker font height centres each number on its grid line.
        TopLeft2 = New Point(Chart.Location.X - 1, Chart.Location.Y - (_MarkerFont.Height / 2))
        Offset = New Size(0, (0 - StepsPerLabel) * CellH) 'starts at start - 1

        While CurrVal >= (0 - Chart.DBrange)

            ' Labels are right-aligned to the chart's left edge, StepsPerLabel steps apart: 24, 16, 8,
            ' 0, -8, -16, -24 with the defaults.
            Offset = New Size(-g.MeasureString(CurrVal.ToString, _MarkerFont).Width, Offset.Height + CellH * StepsPerLabel)
            ' The top number is nudged 2 px down and the bottom number 2 px up, toward the middle
            ' of the chart.
            If CurrVal = Chart.DBrange Then Offset.Height += 2
            If CurrVal = (0 - Chart.DBrange) Then Offset.Height -= 2
            ' Offset holds integers, so each step is rounded as it is stored. With CellH ≈ 16.08
            ' the label heights come out 0, 32, 64 … 192.
            g.DrawString(CurrVal.ToString, _MarkerFont, backBrush, TopLeft2 + Offset)

            ' Because DBstep divides DBrange, stepping down by 2 × DBstep from +DBrange lands
            ' exactly on −DBrange. For example, 24 and 6 give 24, 12, 0, −12, −24, so the bottom
            ' nudge always finds its label.
            CurrVal -= (Chart.DBstep * StepsPerLabel)

        End While

        ' Width of one decade, the same Width / 3 that FilterChart.OnPaint uses for BigRect, so
        ' these labels line up with FrequencyPosition.
        Dim SpacerFrequencies As Single = Chart.Width / 3
        Dim FreqPoint As Point

        ' 20 Hz is the chart's left edge; the label is centred there and then shifted 2 px right.
        FreqPoint = New Point((Chart.Location.X) - (g.MeasureString("20", _MarkerFont).Width / 2) + 2, Chart.Location.Y + Chart.Height)
        g.DrawString("20", _MarkerFont, backBrush, FreqPoint)

        ' 10 Hz lies log10(2) decades left of the chart's edge and 100 Hz one decade beyond it, at
        ' X + 0.699 × decade. That is about 70 px into a 300-px chart, with the label centred by
        ' half its text width.
        FreqPoint = New Point(Chart.Location.X - Math.Log10(2) * (SpacerFrequencies) + SpacerFrequencies - (g.MeasureString("100", _MarkerFont).Width / 2), Chart.Location.Y + Chart.Height)
        g.DrawString("100", _MarkerFont, backBrush, FreqPoint)

        ' 1 kHz is one decade further, at X + 1.699 × decade.
        FreqPoint = New Point(Chart.Location.X - Math.Log10(2) * (SpacerFrequencies) + 2 * (SpacerFrequencies) - (g.MeasureString("1k", _MarkerFont).Width / 2), Chart.Location.Y + Chart.Height)
        g.DrawString("1k", _MarkerFont, backBrush, FreqPoint)

        ' 10 kHz is measured back from the right edge, which is 20 kHz, by log10(2) decades: X +
        ' Width − 0.301 × decade.
        FreqPoint = New Point(Chart.Location.X + Chart.Width - Math.Log10(2) * (SpacerFrequencies) - (g.MeasureString("10k", _MarkerFont).Width / 2), Chart.Location.Y + Chart.Height)
        g.DrawString("10k", _MarkerFont, backBrush, FreqPoint)

        ' The 20k label is centred on the right edge and then shifted 5 px left.
        FreqPoint = New Point(Chart.Location.X + Chart.Width - (g.MeasureString("20k", _MarkerFont).Width / 2) - 5, Chart.Location.Y + Chart.Height)
        g.DrawString("20k", _MarkerFont, backBrush, FreqPoint)
        backBrush.Dispose()

    End Sub

End Class

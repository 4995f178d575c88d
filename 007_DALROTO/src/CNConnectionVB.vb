' Holds one line between two controls and draws it with a 2-pixel antialiased pen that starts in a
' small filled circle and ends in a filled triangle. CNConnection joins two Buttons center to
' center, moves them into their grandparents' coordinates, shifts them by the scroll offset, and
' draws only while both grandparents are visible. CNIOConnection joins any two Controls from the
' middle of the transmitter's right edge to the middle of the receiver's left edge, using their
' Location values unchanged. Both classes build their caps once in the constructor and reuse them
' on every Draw.
Option Explicit On
Option Strict On
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Public Class CNConnection

    Private _Tx As Button
    Private _Rx As Button
    Private _Color As Color
    Private _StartCap As CustomLineCap
    Private _EndCap As CustomLineCap


    ''' <summary>
    ''' Both ends are stored as given and the color defaults to black; the caps are built here, so
    ''' Draw can rely on them.
    ''' </summary>
    Public Sub New(ByRef Transmitter As Button, ByRef Receiver As Button)
        _Tx = Transmitter
        _Rx = Receiver
        _Color = Color.Black
        InitCaps()
    End Sub

    Public Sub New(ByRef Transmitter As Button, ByRef Receiver As Button, ByVal Color As Color)
        _Tx = Transmitter
        _Rx = Receiver
        _Color = Color
        InitCaps()
    End Sub

    Private Sub InitCaps()
        Dim hookPath As GraphicsPath = New GraphicsPath()
        Dim arrowPath As GraphicsPath

        Dim linearrow_circlesize As Integer
        Dim linearrow_linesize As Integer

        arrowPath = New GraphicsPath

        linearrow_circlesize = 2
        linearrow_linesize = 3

        ' The circle is centered on the line's start with radius 2, in cap units that scale with
        ' the pen width.
        arrowPath.AddEllipse(-linearrow_circlesize, -linearrow_circlesize, 2 * linearrow_circlesize, 2 * linearrow_circlesize)
        ' These three lines close a triangle with its apex at (0, 0), the line's end, and a base 3
        ' units back and 6 units wide.
        hookPath.AddLine(0, 0, -linearrow_linesize, -linearrow_linesize)
        hookPath.AddLine(-linearrow_linesize, -linearrow_linesize, linearrow_linesize, -linearrow_linesize)
        hookPath.AddLine(linearrow_linesize, -linearrow_linesize, 0, 0)

        _StartCap = New System.Drawing.Drawing2D.CustomLineCap(arrowPath, Nothing)
        ' Both paths are passed as fill paths, so both caps are drawn solid in the pen color.
        _EndCap = New System.Drawing.Drawing2D.CustomLineCap(hookPath, Nothing)
    End Sub

    Public ReadOnly Property Transmitter() As Button
        Get
            Return _Tx
        End Get
    End Property

    Public ReadOnly Property Receiver() As Button
        Get
            Return _Rx
        End Get
    End Property

    Public Property Color() As Color
        Get
            Return _Color
        End Get
        Set(ByVal Value As Color)
            _Color = Value
        End Set
    End Property

    Public Sub Draw(ByRef g As System.Drawing.Graphics, ByVal scrolloffset As Point)


        If Not _Tx Is Nothing And Not _Rx Is Nothing And Not Object.Equals(_Color, Nothing) Then
            ' Each button must have a grandparent or this line throws NullReferenceException; a
            ' line appears only while both grandparents are visible.
            If _Tx.Parent.Parent.Visible And _Rx.Parent.Parent.Visible Then
                g.SmoothingMode = SmoothingMode.AntiAlias

                Dim p As New Pen(_Color, 2)
                p.StartCap = LineCap.Custom
                p.CustomStartCap = _StartCap
                p.EndCap = LineCap.Custom
                p.CustomEndCap = _EndCap

                ' CInt rounds halves to even: a button 15 pixels wide gives CInt(7.5) = 8, and one
                ' 13 pixels wide gives CInt(6.5) = 6.
                Dim Tx_coupler_offset As Point = New Point(CInt(_Tx.Width / 2), CInt(_Tx.Height / 2))
                Dim Rx_coupler_offset As Point = New Point(CInt(_Rx.Width / 2), CInt(_Rx.Height / 2))

                ' Only the button's own Location and its grandparent's Location are added before
                ' the scroll offset is subtracted; a button at (10, 20) with its grandparent at
                ' (100, 50) and an offset of (0, -40) gives (110, 110).
                Dim cTxX As Point = _Tx.Location + CType(_Tx.Parent.Parent.Location, Size) - CType(scrolloffset, Size)
                Dim cRxX As Point = _Rx.Location + CType(_Rx.Parent.Parent.Location, Size) - CType(scrolloffset, Size)


                ' Adding the half sizes moves both ends to the button centers; a 30 by 16 button
                ' at (110, 110) starts the line at (125, 118).
                g.DrawLine(p, cTxX + CType(Tx_coupler_offset, Size), cRxX + CType(Rx_coupler_offset, Size))
                ' The pen is made on each call and disposed here, while the caps stay with the
                ' connection.
                p.Dispose()

            End If
        End If
    End Sub

End Class

''' <summary>
''' Same fields and caps as CNConnection, but the ends may be any Control and no parent or
''' visibility is checked.
''' </summary>
Public Class CNIOConnection
    Private _Tx As Control
    Private _Rx As Control
    Private _Color As Color
    Private _StartCap As CustomLineCap
    Private _EndCap As CustomLineCap


    Public Sub New(ByVal Transmitter As Control, ByVal Receiver As Control)
        _Tx = Transmitter
        _Rx = Receiver
        _Color = Color.Black
        InitCaps()
    End Sub

    Public Sub New(ByRef Transmitter As Control, ByRef Receiver As Control, ByVal Color As Color)
        _Tx = Transmitter
        _Rx = Receiver
        _Color = Color
        InitCaps()
    End Sub

    Private Sub InitCaps()
        Dim hookPath As GraphicsPath = New GraphicsPath()
        Dim arrowPath As GraphicsPath

        Dim linearrow_circlesize As Integer
        Dim linearrow_linesize As Integer

        arrowPath = New GraphicsPath

        linearrow_circlesize = 2
        linearrow_linesize = 3

        arrowPath.AddEllipse(-linearrow_circlesize, -linearrow_circlesize, 2 * linearrow_circlesize, 2 * linearrow_circlesize)
        hookPath.AddLine(0, 0, -linearrow_linesize, -linearrow_linesize)
        hookPath.AddLine(-linearrow_linesize, -linearrow_linesize, linearrow_linesize, -linearrow_linesize)
        hookPath.AddLine(linearrow_linesize, -linearrow_linesize, 0, 0)

        _StartCap = New System.Drawing.Drawing2D.CustomLineCap(arrowPath, Nothing)
        _EndCap = New System.Drawing.Drawing2D.CustomLineCap(hookPath, Nothing)
    End Sub

    Public ReadOnly Property Transmitter() As Control
        Get
            Return _Tx
        End Get
    End Property

    Public ReadOnly Property Receiver() As Control
        Get
            Return _Rx
        End Get
    End Property

    Public Property Color() As Color
        Get
            Return _Color
        End Get
        Set(ByVal Value As Color)
            _Color = Value
        End Set
    End Property

    Public Sub Draw(ByRef g As System.Drawing.Graphics, ByVal scrolloffset As Point)

        If Not _Tx Is Nothing And Not _Rx Is Nothing And Not Object.Equals(_Color, Nothing) Then

            g.SmoothingMode = SmoothingMode.AntiAlias

            Dim p As New Pen(_Color, 2)
            p.StartCap = LineCap.Custom
            p.CustomStartCap = _StartCap
            p.EndCap = LineCap.Custom
            p.CustomEndCap = _EndCap

            ' The transmitter end sits on its right edge and the receiver end on its left edge,
            ' both halfway down; Tx at (10, 40) sized 80 by 24 gives (90, 52), and Rx at (200, 30)
            ' sized 60 by 20 gives (200, 40).
            Dim Tx_coupler_offset As Point = New Point(_Tx.Width, CInt(_Tx.Height / 2))
            Dim Rx_coupler_offset As Point = New Point(0, CInt(_Rx.Height / 2))

            ' Locations are used as they stand, relative to each control's own parent, with no
            ' scroll shift.
            g.DrawLine(p, _Tx.Location + CType(Tx_coupler_offset, Size), _Rx.Location + CType(Rx_coupler_offset, Size))

            p.Dispose()
        End If
    End Sub
End Class

' Paints CNConnection lines between buttons on a panel that fills no background and passes every
' hit test to whatever lies beneath it. The lines live in one collection that the canvas owns and
' exposes through Connections. The Rx helpers search that collection by receiver reference.
' OnPaint walks it with the typed enumerator and passes the parent's scroll position to each
' connection's Draw.
Option Explicit On
Option Strict On
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows
Public Class CNConnectionCanvas
    Inherits System.Windows.Forms.Panel
    ''' <summary>
    ''' Created once with the canvas and never replaced, so callers that add lines through
    ''' Connections always reach this same instance.
    ''' </summary>
    Private _Connections As CNConnectionCollection = New CNConnectionCollection

    Public Const WM_NCHITTEST As Integer = &H84
    Public Const HTTRANSPARENT As Integer = (-1)

    Public Sub New()
        InitializeComponent()

        ' Enable transparency support
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    Public Sub RemoveByRx(ByRef RxToRemove As Button)
        Dim conToRem As CNConnection

        Dim i As Integer = 0
        Dim j As Integer = _Connections.Count - 1
        While i <= j
            conToRem = _Connections.Item(i)
            If conToRem.Receiver Is RxToRemove Then
                ' RemoveAt shifts the next item into index i, so i stays put and only the upper
                ' bound shrinks; with [A, B, C] where A and B share the receiver, A and B go and C
                ' is kept.
                _Connections.RemoveAt(i)
                j -= 1
            Else
                i += 1
            End If
        End While
    End Sub

    ''' <summary>
    ''' Recolors every connection into this receiver, not just the first, and returns True if at
    ''' least one matched.
    ''' </summary>
    Public Function ChangeColorByRx(ByRef RxToChange As Button, ByVal NewColor As Color) As Boolean
        Dim tmpConn As CNConnection
        Dim res As Boolean = False
        For i As Integer = 0 To (_Connections.Count - 1)
            tmpConn = _Connections.Item(i)
            If tmpConn.Receiver Is RxToChange Then
                tmpConn.Color = NewColor
                res = True
            End If
        Next
        Return res
    End Function

    Public Function GetColorByRx(ByRef RxToGet As Button) As Color
        Dim tmpConn As CNConnection
        For i As Integer = 0 To (_Connections.Count - 1)
            tmpConn = _Connections.Item(i)
            If tmpConn.Receiver Is RxToGet Then
                Return tmpConn.Color
            End If
        Next
        ' With no match the result is the default Color, which equals Color.Empty.
        Return Nothing
    End Function

    Public ReadOnly Property Connections() As CNConnectionCollection
        Get
            Return _Connections
        End Get
    End Property

    ''' <summary>
    ''' Empty, so the canvas never fills its background and only the lines are drawn.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)

        Dim cnnX As CNConnection
        ' The parent must be a ScrollableControl or the cast throws; its AutoScrollPosition goes
        ' to every Draw so the lines follow the scrolled content.
        Dim scrollOff As Point = CType(Me.Parent, ScrollableControl).AutoScrollPosition

        Dim rcnnX As CNConnectionCollection.CNConnectionEnumerator

        ' Draw Connections
        rcnnX = Me._Connections.GetEnumerator

        Do While rcnnX.MoveNext
            cnnX = rcnnX.Current
            cnnX.Draw(e.Graphics, scrollOff)
        Loop
    End Sub

    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            ' To make this window transparent
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H20
            Return cp
        End Get
    End Property

    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_NCHITTEST Then
            ' Ignore all mouse actions
            m.Result = New System.IntPtr(HTTRANSPARENT)
        Else
            ' Every message other than the hit test keeps its normal handling.
            MyBase.WndProc(m)
        End If

    End Sub

    ''' <summary>
    ''' Hides the parameterless Invalidate with an empty body, so calling it through this type
    ''' requests no repaint; the other overloads still reach the base.
    ''' </summary>
    Public Overloads Sub Invalidate()

    End Sub


End Class

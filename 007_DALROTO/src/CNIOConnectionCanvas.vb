' Keeps the CNIOConnection lines between controls, answers which controls are linked, and recolors
' the controls at the other end of a link. Every operation works on the one collection created
' with the canvas and compares ends by reference. The Rx and Tx helpers are mirror images,
' matching on Receiver or on Transmitter. Mouse input passes through the canvas by way of the hit
' test answer and by its place behind its siblings. OnPaint hands each connection the parent's
' scroll position.
Option Explicit On
Option Strict On
Imports System.Drawing
Imports System.Drawing.Drawing2D
''' <summary>
''' Panel for CNIOConnection lines between any two controls; it lies behind them, so mouse input
''' reaches the controls.
''' </summary>
Public Class CNIOConnectionCanvas
    Inherits System.Windows.Forms.Panel
    ''' <summary>
    ''' Created once and never replaced, so callers that add lines through Connections always see
    ''' this same instance.
    ''' </summary>
    Private _Connections As CNIOConnectionCollection = New CNIOConnectionCollection

    Public Const WM_NCHITTEST As Integer = &H84
    Public Const HTTRANSPARENT As Integer = (-1)

    Public Sub New()
        InitializeComponent()

        ' Enable transparency support
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    ''' <summary>
    ''' Each connection with this receiver recolors its transmitter's background; a transmitter
    ''' linked several times is simply set again.
    ''' </summary>
    Public Sub ChangeTxBackByRx(ByVal RxToFetch As Control, ByVal NewColor As Color)
        Dim tmpConn As CNIOConnection
        For i As Integer = 0 To (_Connections.Count - 1)
            tmpConn = _Connections.Item(i)
            If tmpConn.Receiver Is RxToFetch Then
                tmpConn.Transmitter.BackColor = NewColor
            End If
        Next
    End Sub

    Public Sub RemoveByRx(ByVal RxToRemove As Control)
        Dim conToRem As CNIOConnection

        Dim i As Integer = 0
        Dim j As Integer = _Connections.Count - 1
        While i <= j
            conToRem = _Connections.Item(i)
            If conToRem.Receiver Is RxToRemove Then
                ' Removing at i pulls the next item into i, so only the bound j moves; a list [A,
                ' B] where both lead to this receiver ends empty after two passes at i = 0.
                _Connections.RemoveAt(i)
                j -= 1
            Else
                i += 1
            End If
        End While
    End Sub

    ''' <summary>
    ''' Mirror of ChangeTxBackByRx: matches on Transmitter and recolors each receiver.
    ''' </summary>
    Public Sub ChangeRxBackByTx(ByVal TxToFetch As Control, ByVal NewColor As Color)
        Dim tmpConn As CNIOConnection
        For i As Integer = 0 To (_Connections.Count - 1)
            tmpConn = _Connections.Item(i)
            If tmpConn.Transmitter Is TxToFetch Then
                tmpConn.Receiver.BackColor = NewColor
            End If
        Next
    End Sub

    ''' <summary>
    ''' The same in-place removal as RemoveByRx, matched on the transmitter instead.
    ''' </summary>
    Public Sub RemoveByTx(ByVal TxToRemove As Control)
        Dim conToRem As CNIOConnection

        Dim i As Integer = 0
        Dim j As Integer = _Connections.Count - 1
        While i <= j
            conToRem = _Connections.Item(i)
            If conToRem.Transmitter Is TxToRemove Then
                _Connections.RemoveAt(i)
                j -= 1
            Else
                i += 1
            End If
        End While
    End Sub

    ''' <summary>
    ''' Stops at the first connection whose receiver is this control.
    ''' </summary>
    Public Function HasConnectionWithRx(ByRef RxToFind As Control) As Boolean
        Dim tmpConn As CNIOConnection
        Dim rcnnX As CNIOConnectionCollection.CNIOConnectionEnumerator = _Connections.GetEnumerator

        Do While rcnnX.MoveNext
            tmpConn = rcnnX.Current
            If tmpConn.Receiver Is RxToFind Then
                Return True
            End If
        Loop
        Return False
    End Function

    Public Function HasConnectionWithTx(ByRef TxToFind As Control) As Boolean
        Dim tmpConn As CNIOConnection
        Dim rcnnX As CNIOConnectionCollection.CNIOConnectionEnumerator = _Connections.GetEnumerator

        Do While rcnnX.MoveNext
            tmpConn = rcnnX.Current
            If tmpConn.Transmitter Is TxToFind Then
                Return True
            End If
        Loop
        Return False
    End Function

    Public Function HasConnection(ByRef TxToFind As Control, ByRef RxToFind As Control) As Boolean
        Dim tmpConn As CNIOConnection
        Dim rcnnX As CNIOConnectionCollection.CNIOConnectionEnumerator = _Connections.GetEnumerator

        Do While rcnnX.MoveNext
            tmpConn = rcnnX.Current
            ' Both ends must match within the same connection; a Tx and an Rx that are each linked
            ' only to other controls do not count.
            If tmpConn.Transmitter Is TxToFind And tmpConn.Receiver Is RxToFind Then
                Return True
            End If
        Loop
        Return False
    End Function

    ''' <summary>
    ''' Sets the color of every connection into this receiver and reports whether any existed.
    ''' </summary>
    Public Function ChangeColorByRx(ByRef RxToChange As Control, ByVal NewColor As Color) As Boolean
        Dim tmpConn As CNIOConnection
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

    Public Function GetColorByRx(ByRef RxToGet As Control) As Color
        Dim tmpConn As CNIOConnection
        For i As Integer = 0 To (_Connections.Count - 1)
            tmpConn = _Connections.Item(i)
            If tmpConn.Receiver Is RxToGet Then
                Return tmpConn.Color
            End If
        Next
        ' Nothing here yields the default Color, equal to Color.Empty, when no connection has this
        ' receiver.
        Return Nothing
    End Function

    Public ReadOnly Property Connections() As CNIOConnectionCollection
        Get
            Return _Connections
        End Get
    End Property

    ''' <summary>
    ''' MyBase.OnPaint is not called, so Paint event handlers on this canvas do not run; the
    ''' background is still painted, because OnPaintBackground is not overridden.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim cnnX As CNIOConnection
        ' The parent must be a ScrollableControl; any other parent makes this cast throw, and a
        ' missing parent ends in NullReferenceException.
        Dim scrollOff As Point = CType(Me.Parent, ScrollableControl).AutoScrollPosition

        Dim rcnnX As CNIOConnectionCollection.CNIOConnectionEnumerator

        ' Draw Connections
        rcnnX = Me._Connections.GetEnumerator

        Do While rcnnX.MoveNext
            cnnX = rcnnX.Current
            cnnX.Draw(e.Graphics, scrollOff)
        Loop
    End Sub

    ''' <summary>
    ''' Mono does not ask WM_NCHITTEST before a click, and paints a panel without background black,
    ''' so an overlay above the routing controls would hide them and take their clicks. Once its
    ''' parent is filled the canvas goes behind its siblings, paints its own background and draws
    ''' its lines between them.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        SendToBack()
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
        ' Answering HTTRANSPARENT to every hit test sends clicks on the canvas to the window under
        ' it; all other messages take the base path.
        If m.Msg = WM_NCHITTEST Then
            ' Ignore all mouse actions
            m.Result = New System.IntPtr(HTTRANSPARENT)
        Else
            MyBase.WndProc(m)
        End If

    End Sub

    ''' <summary>
    ''' Hides the parameterless Invalidate with an empty body, so calls through this type schedule
    ''' no repaint; the other overloads are unaffected.
    ''' </summary>
    Public Overloads Sub Invalidate()

    End Sub

End Class

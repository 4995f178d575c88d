' Adds a clickable arrow in the middle of the splitter bar that moves SplitterDistance to 0 and
' back. OnPaint sizes the button from SplitterRectangle, draws the arrow and stores two regions:
' the button and the rest of the bar. The mouse handlers test these regions to set the hover
' state, the cursor and the collapse toggle. Collapsing saves SplitterDistance and locks the
' splitter, expanding restores both, and hovering over the button also locks the splitter. The
' regions exist only after the first paint.
Option Explicit On
Option Strict On
Imports System
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Windows.Forms
Public Class SplitContainerWButton

    Private _ButtonRect As Rectangle
    Private _ButtonReg As Region
    Private _Collapsed As Boolean = False
    ''' <summary>
    ''' SplitterDistance as it was at the moment of collapsing, written back on expand.
    ''' </summary>
    Private _ExpandedWidth As Integer
    ''' <summary>
    ''' The IsSplitterFixed value used whenever neither collapse nor hover forces the splitter
    ''' fixed.
    ''' </summary>
    Private _SplitterAlwaysFixed As Boolean = False
    Private _HoverOverButton As Boolean = False
    Private _SplitterRegion As Region

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        Me.Invalidate()
    End Sub

    Private Function TrianglePointingLeft(ByVal offset As PointF, ByVal Width As Integer) As System.Drawing.Drawing2D.GraphicsPath
        Dim arrowpath As New GraphicsPath
        Dim Pt1 As PointF, Pt2 As PointF, Pt3 As PointF
        Dim height As Single

        ' The triangle is twice as tall as its width less 2: a Width of 6 gives a height of 8, a
        ' base at x = 5 and the tip at (1, 4), all shifted by offset.
        height = ((Width - 2) * 2)
        Pt1 = New PointF(Width - 1 + offset.X, 0 + offset.Y)
        Pt2 = New PointF(Width - 1 + offset.X, height + offset.Y)
        Pt3 = New PointF(1 + offset.X, height / 2 + offset.Y)

        arrowpath.AddLine(Pt1, Pt2)
        arrowpath.AddLine(Pt2, Pt3)
        arrowpath.AddLine(Pt3, Pt1)

        Return arrowpath
    End Function

    Private Function TrianglePointingRight(ByVal offset As PointF, ByVal Width As Integer) As System.Drawing.Drawing2D.GraphicsPath
        Dim arrowpath As New GraphicsPath
        Dim Pt1 As PointF, Pt2 As PointF, Pt3 As PointF
        Dim height As Single

        ' Same size as the left triangle, mirrored: the base sits at x = 1 and the tip at x =
        ' Width - 1.
        height = ((Width - 2) * 2)
        Pt1 = New PointF(1 + offset.X, 0 + offset.Y)
        Pt2 = New PointF(1 + offset.X, height + offset.Y)
        Pt3 = New PointF(Width - 1 + offset.X, height / 2 + offset.Y)

        arrowpath.AddLine(Pt1, Pt2)
        arrowpath.AddLine(Pt2, Pt3)
        arrowpath.AddLine(Pt3, Pt1)

        Return arrowpath
    End Function

    Private Function TrianglePointingUp(ByVal offset As PointF, ByVal height As Integer) As System.Drawing.Drawing2D.GraphicsPath
        Dim arrowpath As New GraphicsPath
        Dim Pt1 As PointF, Pt2 As PointF, Pt3 As PointF
        Dim Width As Single

        ' The vertical pair derives width from height the same way: a height of 6 gives a base 8
        ' wide on y = 5 and the tip at (4, 1).
        Width = ((height - 2) * 2)
        Pt1 = New PointF(0 + offset.X, height - 1 + offset.Y)
        Pt2 = New PointF(Width + offset.X, height - 1 + offset.Y)
        Pt3 = New PointF(Width / 2 + offset.X, 1 + offset.Y)

        arrowpath.AddLine(Pt1, Pt2)
        arrowpath.AddLine(Pt2, Pt3)
        arrowpath.AddLine(Pt3, Pt1)

        Return arrowpath
    End Function


    Private Function TrianglePointingDown(ByVal offset As PointF, ByVal Height As Integer) As System.Drawing.Drawing2D.GraphicsPath
        Dim arrowpath As New GraphicsPath
        Dim Pt1 As PointF, Pt2 As PointF, Pt3 As PointF
        Dim width As Single

        width = ((Height - 2) * 2)
        Pt1 = New PointF(0 + offset.X, 1 + offset.Y)
        Pt2 = New PointF(width + offset.X, 1 + offset.Y)
        ' Mirror of the up triangle, with its base on y = 1 and its tip at y = Height - 1.
        Pt3 = New PointF(width / 2 + offset.X, Height - 1 + offset.Y)

        arrowpath.AddLine(Pt1, Pt2)
        arrowpath.AddLine(Pt2, Pt3)
        arrowpath.AddLine(Pt3, Pt1)

        Return arrowpath
    End Function

    Public Property Collapsed() As Boolean
        Get
            Return _Collapsed
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                ' The distance is saved only when not yet collapsed, so setting True twice keeps
                ' the real width rather than 0; collapsing at 250 saves 250, and expanding
                ' restores it.
                If Not _Collapsed Then _ExpandedWidth = Me.SplitterDistance
                Me.SplitterDistance = 0
                Me.IsSplitterFixed = True
            Else
                ' Expanding a splitter that is already expanded leaves its distance alone and only
                ' reapplies SplitterAlwaysFixed.
                If _Collapsed Then Me.SplitterDistance = _ExpandedWidth
                Me.IsSplitterFixed = _SplitterAlwaysFixed
            End If
            _Collapsed = value
        End Set
    End Property

    Public Property SplitterAlwaysFixed() As Boolean
        Get
            Return _SplitterAlwaysFixed
        End Get
        Set(ByVal value As Boolean)
            ' Only stored here; IsSplitterFixed picks it up on the next expand or when hover ends.
            _SplitterAlwaysFixed = value
        End Set
    End Property

    Private Property HoverOverButton() As Boolean
        Get
            Return _HoverOverButton
        End Get
        Set(ByVal value As Boolean)
            If value = True Then
                ' Locking the splitter while the mouse is over the button keeps a press there from
                ' dragging the bar.
                Me.IsSplitterFixed = True
            ElseIf Me.Collapsed = False Then
                Me.IsSplitterFixed = Me.SplitterAlwaysFixed
            End If
            _HoverOverButton = value
        End Set
    End Property

    ''' <summary>
    ''' Draws the button in the middle of the splitter bar, an arrow pointing the way Panel1 goes
    ''' on a click, and records the areas the mouse handlers test: the button, and the rest of the
    ''' bar.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim bar As Rectangle = Me.SplitterRectangle
        Dim arrow As GraphicsPath
        If Me.Orientation = Orientation.Vertical Then
            ' The button is the bar's width less 4, at least 4, and twice as tall; a bar at (200,
            ' 0) sized 10 by 400 gives a 6 by 12 button at (202, 194).
            Dim w As Integer = Math.Max(bar.Width - 4, 4)
            _ButtonRect = New Rectangle(bar.X + (bar.Width - w) \ 2, bar.Y + (bar.Height - 2 * w) \ 2, w, 2 * w)
            If Collapsed Then arrow = TrianglePointingRight(_ButtonRect.Location, w) Else arrow = TrianglePointingLeft(_ButtonRect.Location, w)
        Else
            ' Horizontal bars follow the same rule turned sideways: the button is the bar's height
            ' less 4, at least 4, and twice as wide.
            Dim h As Integer = Math.Max(bar.Height - 4, 4)
            _ButtonRect = New Rectangle(bar.X + (bar.Width - 2 * h) \ 2, bar.Y + (bar.Height - h) \ 2, 2 * h, h)
            If Collapsed Then arrow = TrianglePointingDown(_ButtonRect.Location, h) Else arrow = TrianglePointingUp(_ButtonRect.Location, h)
        End If
        ' Both regions are rebuilt on every paint, so they follow resizes and splitter moves.
        _ButtonReg = New Region(_ButtonRect)
        _SplitterRegion = New Region(bar)
        _SplitterRegion.Exclude(_ButtonRect)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        ' The arrow turns SteelBlue while hovered and DimGray otherwise.
        e.Graphics.FillPath(If(_HoverOverButton, Brushes.SteelBlue, Brushes.DimGray), arrow)
        arrow.Dispose()
    End Sub

#Region "Control Events"

    Private Sub NewSplitter_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        Dim pt As Point = e.Location

        ' No region is set before the first paint, so mouse moves are ignored until then.
        If Not Object.Equals(_ButtonReg, Nothing) Then
            If _ButtonReg.IsVisible(pt) Then
                ' Only a change of hover state triggers a repaint, not every move.
                If Not _HoverOverButton Then
                    Me.HoverOverButton = True
                    Me.Invalidate()
                End If
                Me.Cursor = Cursors.Hand
            Else
                If _HoverOverButton Then
                    Me.HoverOverButton = False
                    Me.Invalidate()
                End If
                ' The split cursor appears only on the bar outside the button, and only while the
                ' splitter can move.
                If _SplitterRegion.IsVisible(pt) And Not Me.IsSplitterFixed Then
                    Me.Cursor = Cursors.VSplit
                Else
                    Me.Cursor = Cursors.Default
                End If
            End If
        End If

    End Sub

    Private Sub NewSplitter_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' Leaving the control always clears the hover, which restores SplitterAlwaysFixed unless
        ' the splitter is collapsed.
        Me.HoverOverButton = False
        Me.Cursor = Cursors.Default
        Me.Invalidate()
    End Sub

    Private Sub NewSplitter_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseClick

        ' Only a click inside the button region toggles Collapsed.
        If _ButtonReg.IsVisible(e.Location) Then
            If Collapsed Then
                Collapsed = False
            Else
                Collapsed = True
            End If
            ' Repaints so the arrow flips to match the new state.
            Me.Invalidate()
        End If
    End Sub

#End Region

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class

''' <summary>
''' CornerCurveMode is a flag set with corner bits 1, 2, 4 and 8, so each combination is their sum,
''' e.g. TopLeft_BottomLeft = 1 + 4 = 5.
''' </summary>
<Flags()> _
Public Enum CornerCurveMode
    None = 0
    TopLeft = 1
    TopRight = 2
    TopLeft_TopRight = 3
    BottomLeft = 4
    TopLeft_BottomLeft = 5
    TopRight_BottomLeft = 6
    TopLeft_TopRight_BottomLeft = 7
    BottomRight = 8
    BottomRight_TopLeft = 9
    BottomRight_TopRight = 10
    BottomRight_TopLeft_TopRight = 11
    BottomRight_BottomLeft = 12
    BottomRight_TopLeft_BottomLeft = 13
    BottomRight_TopRight_BottomLeft = 14
    All = 15
End Enum

Public Enum Direction
    Clockwise = 0
    CounterClockwise = 1
End Enum

Public Enum LinearGradientMode
    Horizontal = 0
    Vertical = 1
    ForwardDiagonal = 2
    BackwardDiagonal = 3
    ''' <summary>
    ''' None is last here rather than zero, so a default LinearGradientMode is Horizontal.
    ''' </summary>
    None = 4
End Enum

Public Enum Orientation
    Circle = 0
    Arc = 1
    Rotate = 2
End Enum

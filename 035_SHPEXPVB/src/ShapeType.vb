''' <summary>
''' Names three geometry kinds, fixed to integer codes 1, 3 and 5.
''' </summary>
Public Enum ShapeType
    Point = 1
    Polyline = 3
    Polygon = 5
End Enum

''' <summary>
''' Drawing tool codes with fixed, non-consecutive values from 1 to 17.
''' </summary>
Public Enum eTools
    Paint = 1
    Fill = 2
    Gradient = 3
    [Eraser] = 4
    [Selection] = 6
    [ColorPick] = 14
    Text = 15
    PaintRoller = 17
End Enum

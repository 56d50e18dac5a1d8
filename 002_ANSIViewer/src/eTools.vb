''' <summary>
''' Editor tools numbered from Paint at 1 to PaintRoller at 17; zero names no tool.
''' </summary>
Public Enum eTools
    Paint = 1
    Fill
    Gradient
    Eraser
    Crop
    Selection
    Pencil
    Pen 'Aka: Free lined
    ZoomIn
    ZoomOut
    Hand
    Stamp
    Flip
    ColorPick
    Text
    Arrow
    PaintRoller
End Enum

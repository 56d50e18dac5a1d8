''' <summary>
''' No member is 0, so a default variable of this type matches neither.
''' </summary>
Public Enum eControlType
    Mouse = 1
    Keyboard = 2
    Keys = Keyboard
    ' The canvas takes typed data (AnsiEditor.KeyProcessing).
    DataEntry = 4
End Enum

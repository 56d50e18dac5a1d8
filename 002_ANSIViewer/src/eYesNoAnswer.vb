''' <summary>
''' Two tri-state answers sharing Yes 1 and No 0, with -1 for Default or Unknown.
''' </summary>
Public Enum eYesNoDefault
    [Default] = -1
    [Yes] = 1
    [No] = 0
End Enum

Public Enum eYesNoUnknown
    [Unknown] = -1
    [Yes] = 1
    [No] = 0
End Enum

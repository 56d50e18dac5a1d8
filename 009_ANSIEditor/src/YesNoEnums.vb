''' <summary>
''' Three-state answers: -1 unknown or default, 0 no, 1 yes.
''' </summary>
Public Enum eYesNoUnknown
    Unknown = -1
    Yes = 1
    No = 0
End Enum

Public Enum eYesNoDefault
    [Default] = -1
    Yes = 1
    No = 0
End Enum

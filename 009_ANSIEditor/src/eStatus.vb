''' <summary>
''' The gaps between values leave room for new stages; Idle is the highest, at 60.
''' </summary>
Public Enum eStatus
    NewObject = 0
    LoadFile = 10
    PrepareImport = 15
    ImportFile = 20
    CreateFrame = 30
    ImportCompleted = 40
    ConvertToScreen = 50
    Idle = 60
    ' An animation is being read (Loading) or its frames cut (Saving).
    Loading = ImportFile
    Saving = CreateFrame
End Enum

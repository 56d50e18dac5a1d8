''' <summary>
''' Values run from 0 to 18 without gaps; Undefined (17) comes before LineBreak (18).
''' </summary>
<Serializable()> _
    Public Enum enumAnsiCommands

        ''' <summary>
        ''' Each member has an explicit number, so reordering these lines changes no value, but
        ''' renumbering a member would change how saved instances of this serializable enum read
        ''' back.
        ''' </summary>
        CursorUp = 0
            CursorDown = 1
            CursorLeft = 2
            CursorRight = 3
            SetCursorPos = 4
            EraseToEOS = 5
            EraseFromBOS = 6
            ClearScreen = 7
            SetAttributes = 8
            EraseToEOL = 9
            EraseFromBOL = 10
            ClearLine = 11
            SaveCursorPos = 12
            RestoreCursorPos = 13
            ReportCursorPos = 14
            SetDisplayMode = 15
            WriteChars = 16
            Undefined = 17
            LineBreak = 18
    End Enum

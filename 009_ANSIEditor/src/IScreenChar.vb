''' <summary>
''' Contract for one screen cell: a DOS character byte with foreground and background colours, blink
''' and reversed flags, and a bitmap image. Backup copies of character, colours and blink sit beside
''' the current values, and a Changed event passing the cell plus a hasChanged flag track edits.
''' Update overloads set the character, the colours, or both with or without blink; toANSI and toPCB
''' take an optional previous cell.
''' </summary>
Public Interface IScreenChar
    Event Changed(ByVal sc As IScreenChar)
    ReadOnly Property hasChanged As Boolean
    ReadOnly Property ForeColor(Optional ByVal blinkon As Boolean = False) As Integer
    ReadOnly Property BackColor As Integer
    Property image As Bitmap
    ReadOnly Property DosChar As Byte
    Property Blink As Boolean
    Property Reversed As Boolean
    ReadOnly Property BackupDosChar As Byte
    ReadOnly Property BackupForeColor As Integer
    ReadOnly Property BackupBackColor As Integer
    ReadOnly Property BackupBlink As Boolean

    Sub Update(ByVal c As Byte)
    Sub Update(ByVal fc As Integer, ByVal bc As Integer)
    Sub Update(ByVal c As Byte, ByVal fc As Integer, ByVal bc As Integer)
    Sub Update(ByVal c As Byte, ByVal fc As Integer, ByVal bc As Integer, ByVal bl As Boolean)


    Sub Reset()

    Sub Clone(ByVal sc As IScreenChar)
    Function isInit(Optional ByVal bStrict As Boolean = False) As Boolean
    Function toPCB(Optional ByVal previousSC As Object = Nothing) As String
    Function toANSI(Optional ByVal previousSC As Object = Nothing) As String
    Function toBytes() As Byte()
End Interface

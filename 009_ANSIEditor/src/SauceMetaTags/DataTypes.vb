' SAUCE DataType codes, stored in the record's single DataType byte.
Namespace SauceMetaTags
Public Enum DataTypes
    None = 0
    Character = 1
    Graphics = 2
    Vector = 3
    Sound = 4
    BinaryText = 5
    XBIN = 6
    Archive = 7
    Executable = 8
End Enum
End Namespace

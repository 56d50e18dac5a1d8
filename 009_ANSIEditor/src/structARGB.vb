''' <summary>
''' One colour as four bytes, fields declared red, green, blue, alpha.
''' </summary>
Public Structure structARGB
    Public R As Byte
    Public G As Byte
    Public B As Byte
    Public A As Byte
End Structure

''' <summary>
''' Text encodings for files, numbered from 0 with ASCII last.
''' </summary>
Public Enum eTextFileTypes
    UTF7
    UTF8
    UTF16
    UTF16BE
    UTF32BE
    UTF32LE
    ASCII
End Enum

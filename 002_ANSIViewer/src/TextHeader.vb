''' <summary>How a text (UTF-8 / UTF-16) file is drawn: fill method and font.</summary>
Public Class TextHeader
    Public Enum eFillMethod
        FillNone
        FillASCII
    End Enum

    Public Enum eFonts
        DOS_Default
    End Enum
End Class

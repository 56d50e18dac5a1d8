''' <summary>What the picture's export menu writes: the image, the text as Unicode, or HTML.</summary>
Public Enum sExportType
    Image
    Unicode
    HTML
End Enum

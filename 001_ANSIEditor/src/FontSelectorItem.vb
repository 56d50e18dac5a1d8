''' <summary>
''' One font of the ATE font index as the font lists show it (FontList's rows; FontSelection's
''' ProcList fills it from the index).
''' </summary>
Public Class FontSelectorItem
    Public Property ID As String = ""
    Public Property Name As String = ""
    Public Property CreatedBy As String = ""
    Public Property DateCreated As Date
    Public Property LastChanged As Date
    Public Property Type As eAnsiFontTypes
    Public Property AvailableCharList As String = ""
    Public Property PreviewImage As Bitmap
End Class

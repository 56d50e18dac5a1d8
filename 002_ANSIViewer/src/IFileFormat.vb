''' <summary>
''' Contract the text loaders meet: a parsed row grid and its width, SAUCE state, and a name, loaded
''' from a path or from bytes.
''' </summary>
Public Interface IFileFormat
    Property Screen As ArrayList
    Property maxX As Integer
    Property bHasSauce As Boolean
    Property FileName As String
    Property oSauce As SauceMeta
    Function Load(sFile As String, Optional canvas As ICanvas = Nothing) As SauceMeta
    Function Load(aFile As Byte(), Optional canvas As ICanvas = Nothing) As SauceMeta
End Interface

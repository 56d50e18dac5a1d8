''' <summary>
''' A file format of the editor: loads a file or byte array into a canvas and writes a canvas or
''' page back out. The FileType classes implement it.
''' </summary>
Public Interface IFileFormat

    Event LoadFinished(sender As IFileFormat, e As EventArgs)
    Event ProgressChanged(sender As IFileFormat, value As Integer)
    Event StateChanged(sender As IFileFormat, state As eStatus)

    ReadOnly Property CanSave As Boolean
    ReadOnly Property State As eStatus
    Property FileName As String
    Property FontHeight As Integer
    Property FontWidth As Integer
    Property ScreenCanvas As IScreenCharPage
    Property bHasSauce As Boolean
    Property maxX As Integer
    Property oSauce As ISauceMeta

    Sub Load(ocan As ICanvas, oFile As Object)
    Function Load(sFile As String, Optional canvas As ICanvas = Nothing) As ISauceMeta
    Function Load(aFile() As Byte, Optional canvas As ICanvas = Nothing) As ISauceMeta

    Function GetBytes(oCan As ICanvas, Optional opt As Object = Nothing) As Byte()
    Function GetBytes(oScr As IScreenCharPage, Optional opt As Object = Nothing) As Byte()
    Function GetBytes(oScr As IScreenCharPage, spcchar As Byte, Optional opt As Object = Nothing) As Byte()
    Function GetBytes(oScr As IScreenCharPage, hardspc As Byte, endchar As Byte, spcchar As Byte, Optional opt As Object = Nothing) As Byte()

    Function SaveFile(ocan As ICanvas, sFile As String, Optional opt As Object = Nothing) As Boolean

End Interface

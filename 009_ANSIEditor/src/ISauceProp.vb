''' <summary>
''' SAUCE type codes with TInfo values and flags held as strings.
''' </summary>
Public Interface ISauceProp
    Property DataType As Byte
    Property FileType As Byte
    Property sTInfo1 As String
    Property sTInfo2 As String
    Property sTInfo3 As String
    Property sFlags As String
End Interface

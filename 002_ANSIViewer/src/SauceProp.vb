' Carries one set of values (a data type byte, a file type byte, three info strings and a flags
' string) behind the ISauceProp interface; the constructor assigns all six at once, and each stays
' writable afterwards.
Imports ANSI_Editor

Public Class SauceProp
    Implements ISauceProp

    Public Property DataType As Byte Implements ISauceProp.DataType
    Public Property FileType As Byte Implements ISauceProp.FileType
    Public Property sTInfo1 As String Implements ISauceProp.sTInfo1
    Public Property sTInfo2 As String Implements ISauceProp.sTInfo2
    Public Property sTInfo3 As String Implements ISauceProp.sTInfo3
    Public Property sFlags As String Implements ISauceProp.sFlags

    Sub New(DT As Byte, FT As Byte, TI1 As String, TI2 As String, TI3 As String, Fl As String)
        DataType = DT
        FileType = FT
        sTInfo1 = TI1
        sTInfo2 = TI2
        sTInfo3 = TI3
        sFlags = Fl
    End Sub

End Class

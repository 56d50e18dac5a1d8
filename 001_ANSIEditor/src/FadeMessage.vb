' Holds a message text and an error flag; the parameterless constructor sets them to an empty
' string and False.
Option Explicit On

Namespace Global.TorvoNor
Public Class FadeMessage
    Public Property Message As String
    Public Property isError As Boolean = False
    Public Sub New()
        _Message = ""
        _isError = False
    End Sub
    Public Sub New(ByVal m As String, Optional bError As Boolean = False)
        _Message = m
        _isError = bError
    End Sub
End Class
End Namespace

''' <summary>
''' Pairs a key and URL with an index that defaults to -1; built from an sPackFile, the key is the
''' pack name, a pipe, then the file name, and the URL is the thumbnail.
''' </summary>
Public Class ThumbItem
    Public Key As String
    Public Url As String
    Public Index As Integer = -1
    Public Sub New()
        Key = ""
        Url = ""
        Index = -1
    End Sub
    Public Sub New(k As String, u As String, Optional idx As Integer = -1)
        Key = k
        Url = u
        Index = idx
    End Sub
    Public Sub New(pk As sPackFile, Optional ByVal idx As Integer = -1)
        Key = pk.pack.name & "|" & pk.filename
        Url = pk.thumbnail
        Index = idx
    End Sub
End Class

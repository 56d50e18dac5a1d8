' Stand-in for Shell32.Shell (Shell.Application): NameSpace opens a folder or a zip file as a Folder.
Public Class Shell

    Public Function [NameSpace](ByVal vDir As Object) As Folder
        Return New Folder(CStr(vDir))
    End Function

End Class

' Stand-in for Shell32.FolderItems: the items of a Folder, handed to Folder.CopyHere.
Public Class FolderItems

    Friend ReadOnly Parent As Folder

    Friend Sub New(ByVal f As Folder)
        Parent = f
    End Sub

End Class

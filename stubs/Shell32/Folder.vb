' Stand-in for Shell32.Folder: a folder, or a zip file seen as a folder; CopyHere copies (unzips) items into it.
Imports System.IO
Imports System.IO.Compression

Public Class Folder

    Friend ReadOnly Path As String

    Friend Sub New(ByVal sPath As String)
        Path = sPath
    End Sub

    Public Function Items() As FolderItems
        Return New FolderItems(Me)
    End Function

    ''' <summary>
    ''' Copies the items of another folder here; the items of a zip file are extracted, replacing
    ''' files of the same name. The options (progress dialog, confirmations) do not apply.
    ''' </summary>
    Public Sub CopyHere(ByVal vItem As Object, Optional ByVal vOptions As Object = Nothing)
        Dim src As String = CType(vItem, FolderItems).Parent.Path
        If Directory.Exists(src) Then
            For Each sFile As String In Directory.GetFiles(src)
                File.Copy(sFile, IO.Path.Combine(Path, IO.Path.GetFileName(sFile)), True)
            Next
        Else
            Using zip As ZipArchive = ZipFile.OpenRead(src)
                For Each entry As ZipArchiveEntry In zip.Entries
                    Dim target As String = IO.Path.Combine(Path, entry.FullName.Replace("\"c, "/"c))
                    If entry.Name = "" Then
                        Directory.CreateDirectory(target)
                    Else
                        Directory.CreateDirectory(IO.Path.GetDirectoryName(target))
                        entry.ExtractToFile(target, True)
                    End If
                Next
            End Using
        End If
    End Sub

End Class

' Small working replacement, over System.IO, for the ExpTreeLib-style shell item (CShItem) that
' the viewer's folder tree and file list use: one file, folder, drive or special folder.
' "Desktop" and "My Computer" are the two virtual items of the Windows shell; here the desktop
' holds My Computer, the documents folder and the desktop folder's subfolders, and My Computer
' holds the drives (the file-system root on Unix).
Imports System.IO

Public Class CShItem
    Public Shared ReadOnly strMyComputer As String = "My Computer"
    ''' <summary>Creates the FileObject (file-type detection) of a file item; set by the program.</summary>
    Public Shared FileObjectCreator As Func(Of String, Object)

    Private ReadOnly m_CSIDL As Integer = -1
    Public ReadOnly Property Path As String = ""
    Public ReadOnly Property DisplayName As String = ""
    Public ReadOnly Property IsFolder As Boolean
    Public ReadOnly Property IsDisk As Boolean
    Public ReadOnly Property IsFileSystem As Boolean
    Public ReadOnly Property Length As Long
    Public ReadOnly Property LastWriteTime As Date
    Public Property FileObject As Object
    Public Property FileObjectRunning As Boolean

    Public Sub New(ByVal sPath As String)
        If String.IsNullOrEmpty(sPath) OrElse sPath = strMyComputer Then
            m_CSIDL = ShellDll.CSIDL.DRIVES
            DisplayName = strMyComputer
            IsFolder = True
            Exit Sub
        End If
        Path = IO.Path.GetFullPath(sPath)
        IsFileSystem = True
        If Directory.Exists(Path) Then
            IsFolder = True
            IsDisk = (IO.Path.GetPathRoot(Path) = Path)
            ' A drive's DisplayName is its root path, such as "C:\"; the Windows shell shows a
            ' labelled name such as "Local Disk (C:)".
            DisplayName = If(IsDisk, Path, IO.Path.GetFileName(Path.TrimEnd(IO.Path.DirectorySeparatorChar)))
            LastWriteTime = Directory.GetLastWriteTime(Path)
        Else
            DisplayName = IO.Path.GetFileName(Path)
            If File.Exists(Path) Then
                Dim fi As New FileInfo(Path)
                Length = fi.Length
                LastWriteTime = fi.LastWriteTime
                If FileObjectCreator IsNot Nothing Then
                    FileObjectRunning = True
                    Try
                        FileObject = FileObjectCreator(Path)
                    Catch ex As Exception
                        FileObject = Nothing
                    End Try
                    FileObjectRunning = False
                End If
            End If
        End If
    End Sub

    Public Sub New(ByVal id As ShellDll.CSIDL)
        Select Case id
            Case ShellDll.CSIDL.DESKTOP
                m_CSIDL = id
                DisplayName = "Desktop"
                Path = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
                IsFolder = True
                IsFileSystem = Directory.Exists(Path)
            Case ShellDll.CSIDL.DRIVES
                m_CSIDL = id
                DisplayName = strMyComputer
                IsFolder = True
            Case Else
                Dim sPath As String = Environment.GetFolderPath(CType(id, Environment.SpecialFolder))
                If sPath = "" Then Throw New DirectoryNotFoundException(id.ToString)
                Path = sPath
                DisplayName = IO.Path.GetFileName(sPath.TrimEnd(IO.Path.DirectorySeparatorChar))
                IsFolder = True
                IsFileSystem = True
                LastWriteTime = Directory.GetLastWriteTime(sPath)
        End Select
    End Sub

    Public Shared Function GetDeskTop() As CShItem
        Return New CShItem(ShellDll.CSIDL.DESKTOP)
    End Function

    Public ReadOnly Property IsDesktop As Boolean
        Get
            Return m_CSIDL = ShellDll.CSIDL.DESKTOP
        End Get
    End Property

    Public ReadOnly Property IsMyComputer As Boolean
        Get
            Return m_CSIDL = ShellDll.CSIDL.DRIVES
        End Get
    End Property

    Public ReadOnly Property HasSubType As Boolean
        Get
            Return FileObject IsNot Nothing AndAlso FileObject.SubType IsNot Nothing
        End Get
    End Property

    ''' <summary>Like the shell's type column: "File folder", or the extension and "File".</summary>
    Public ReadOnly Property TypeName As String
        Get
            ' Gives "Local Disk" for every drive and builds a file's type from its extension, such
            ' as "TXT File"; the Windows shell's type column shows the name registered for the
            ' file type, such as "Text Document".
            If IsFolder Then Return If(IsDisk, "Local Disk", "File folder")
            Dim sExt As String = IO.Path.GetExtension(Path)
            Return If(sExt = "", "File", sExt.Substring(1).ToUpper & " File")
        End Get
    End Property

    ''' <summary>The files (not folders) of this folder.</summary>
    Public Function GetFiles() As ArrayList
        Dim lst As New ArrayList
        If IsFileSystem AndAlso IsFolder Then
            Try
                For Each f As String In Directory.GetFiles(Path)
                    lst.Add(New CShItem(f))
                Next
            Catch ex As UnauthorizedAccessException
            End Try
        End If
        Return lst
    End Function

    ''' <summary>The folders shown below this item in the tree, sorted by name.</summary>
    Public Function GetDirectories() As ArrayList
        Dim lst As New ArrayList
        If IsMyComputer Then
            If IO.Path.DirectorySeparatorChar = "/"c Then
                lst.Add(New CShItem("/"))
            Else
                For Each d As String In Directory.GetLogicalDrives()
                    lst.Add(New CShItem(d))
                Next
            End If
            Return lst
        End If
        If IsDesktop Then
            lst.Add(New CShItem(ShellDll.CSIDL.DRIVES))
            lst.Add(New CShItem(ShellDll.CSIDL.PERSONAL))
        End If
        If IsFileSystem Then
            Try
                Dim dirs As String() = Directory.GetDirectories(Path)
                Array.Sort(dirs, StringComparer.OrdinalIgnoreCase)
                For Each d As String In dirs
                    lst.Add(New CShItem(d))
                Next
            Catch ex As UnauthorizedAccessException
            Catch ex As IOException
            End Try
        End If
        Return lst
    End Function

    ''' <summary>True when sPath is this folder or lies below it.</summary>
    Public Function Contains(ByVal sPath As String) As Boolean
        If IsMyComputer Then Return IO.Path.IsPathRooted(sPath)
        If Not IsFileSystem OrElse Path = "" Then Return False
        Dim sDir As String = Path.TrimEnd(IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        Return String.Equals(sPath, Path, StringComparison.OrdinalIgnoreCase) OrElse sPath.StartsWith(sDir, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Overrides Function ToString() As String
        Return DisplayName
    End Function
End Class

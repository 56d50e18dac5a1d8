' Stand-in for the Windows Script Host object model (COM "WScript.Shell", IWshRuntimeLibrary), which
' Mono has not: only the members the installer calls. It resolves the special folders on this machine
' and writes each shortcut, under the name it is given, as a freedesktop Desktop Entry text file.

''' <summary>
''' The shell object. CreateObject("WScript.Shell") finds it by its ProgId.
''' </summary>
<Runtime.InteropServices.ProgId("WScript.Shell")> Public Class WshShell
    Private oSpecialFolders As New WshCollection

    Public ReadOnly Property SpecialFolders As WshCollection
        Get
            Return oSpecialFolders
        End Get
    End Property

    Public Function CreateShortcut(ByVal PathLink As String) As Object
        Return New WshShortcut(PathLink)
    End Function
End Class

''' <summary>
''' The special folders by name, e.g. "StartMenu".
''' </summary>
Public Class WshCollection
    Public Function Item(ByRef Index As Object) As Object
        Dim eFolder As Environment.SpecialFolder = CType([Enum].Parse(GetType(Environment.SpecialFolder), CStr(Index), True), Environment.SpecialFolder)
        Dim sPath As String = Environment.GetFolderPath(eFolder)
        ' Outside Windows there is no Start menu folder; the desktop menu reads its entries from the
        ' user's "applications" data folder.
        If sPath = "" And eFolder = Environment.SpecialFolder.StartMenu Then
            sPath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "applications")
        End If
        Return sPath
    End Function
End Class

Public Enum __MIDL___MIDL_itf_iwshom_0001_0016_0001
    WshNormalFocus = 1
End Enum

Public Interface IWshShortcut
    Property TargetPath As String
    Property Arguments As String
    Property WorkingDirectory As String
    Property IconLocation As String
    Property Description As String
    Property WindowStyle As Integer
    Sub Save()
End Interface

Public Class WshShortcut
    Implements IWshShortcut

    Private sFullName As String

    Public Sub New(ByVal sPathLink As String)
        sFullName = sPathLink
    End Sub

    Public Property TargetPath As String = "" Implements IWshShortcut.TargetPath
    Public Property Arguments As String = "" Implements IWshShortcut.Arguments
    Public Property WorkingDirectory As String = "" Implements IWshShortcut.WorkingDirectory
    Public Property IconLocation As String = "" Implements IWshShortcut.IconLocation
    Public Property Description As String = "" Implements IWshShortcut.Description
    Public Property WindowStyle As Integer = __MIDL___MIDL_itf_iwshom_0001_0016_0001.WshNormalFocus Implements IWshShortcut.WindowStyle

    ''' <summary>
    ''' Writes the shortcut file; the folder it goes in must exist.
    ''' </summary>
    Public Sub Save() Implements IWshShortcut.Save
        Dim sExec As String = """" & TargetPath & """"
        If Arguments <> "" Then sExec &= " " & Arguments
        IO.File.WriteAllText(sFullName,
            "[Desktop Entry]" & vbLf &
            "Type=Application" & vbLf &
            "Name=" & IO.Path.GetFileNameWithoutExtension(sFullName) & vbLf &
            "Comment=" & Description & vbLf &
            "Exec=" & sExec & vbLf &
            "Path=" & WorkingDirectory & vbLf &
            "Icon=" & IconLocation & vbLf &
            "X-WindowStyle=" & WindowStyle & vbLf)
    End Sub
End Class

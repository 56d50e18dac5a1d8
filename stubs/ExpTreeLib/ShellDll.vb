' Part of the small working replacement for the ExpTreeLib-style shell tree (see CShItem.vb).
' CSIDL numbers are the Windows special-folder numbers; Environment.SpecialFolder uses the same
' numbers, which is how CShItem finds the folder of one.
Public Class ShellDll
    Public Enum CSIDL As Integer
        DESKTOP = &H0
        PROGRAMS = &H2
        PERSONAL = &H5
        FAVORITES = &H6
        STARTMENU = &HB
        MYMUSIC = &HD
        MYVIDEO = &HE
        DESKTOPDIRECTORY = &H10
        DRIVES = &H11
        APPDATA = &H1A
        WINDOWS = &H24
        SYSTEM = &H25
        PROGRAM_FILES = &H26
        MYPICTURES = &H27
        PROFILE = &H28
    End Enum
End Class

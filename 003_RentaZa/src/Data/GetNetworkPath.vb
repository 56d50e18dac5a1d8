' Turns a path on a mapped drive into its network (UNC) form by asking the Windows networking
' library which share the drive letter points to. ConvertLocal2NetworkPath splits off the drive,
' getNetworkpath looks up its share, and the share is joined to the rest of the path.
Imports System.IO

Namespace Data
    Public Class GetNetworkPath

        Private Declare Function WNetGetConnection Lib "mpr.dll" Alias "WNetGetConnectionA" (ByVal lpszLocalName As String, ByVal lpszRemoteName As String, ByRef cbRemoteName As Int32) As Int32
        Public Function ConvertLocal2NetworkPath(ByVal sPath As String)
            Dim sDriveName As String = ""
            Dim sUNCName As String = ""
            Dim sRemainPath As String = ""
            Dim sFullPath As String = ""
            Try
                sFullPath = System.IO.Path.GetFullPath(sPath)
                If sPath.Length > 2 Then
                    ' Mid checks characters two and three, so "Z:\docs\a.txt" gives drive "Z:" and
                    ' rest "\docs\a.txt", which becomes "\\srv\share\docs\a.txt" when Z: maps
                    ' there; an unmapped drive keeps the full local path.
                    If Mid(sPath, 2, 2) = ":\" Then
                        sDriveName = Left(sPath, 2)
                        sRemainPath = Right(sPath, sPath.Length - 2)
                        sUNCName = getNetworkpath(UCase(sDriveName))
                        If sUNCName <> "" Then sFullPath = sUNCName & sRemainPath
                    End If
                End If
            Catch ex As Exception
            End Try
            ' Exceptions are swallowed, so if GetFullPath throws, an empty string comes back.
            Return sFullPath
        End Function

        Public Function getNetworkpath(ByVal sDrive As String) As String
            Dim dwResult As Integer = 0
            Dim strBuffer As String = ""
            ' An unmapped drive leaves this space-filled buffer unchanged, so it trims to an empty
            ' string.
            strBuffer = Space$(100)
            Try
                dwResult = WNetGetConnection(UCase(sDrive), strBuffer, 100)
            Catch ex As Exception
            End Try
            Return Replace(Trim(strBuffer), Chr(0), "", 1, -1, CompareMethod.Text)
        End Function

    End Class


End Namespace

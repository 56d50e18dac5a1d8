Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices

Namespace Data
    ''' <summary>
    ''' Translates between mapped drive letters and share paths. It uses a Shared list, so building
    ''' any instance refreshes the list for every instance.
    ''' </summary>
    Public Class NetworkDrives

        <DllImport("mpr.dll", EntryPoint:="WNetGetConnection")>
        Private Shared Function WNetGetConnection(ByVal lpLocalName As String, ByVal lpRemoteName As Text.StringBuilder, ByRef lpnLength As Integer) As Integer
        End Function

        'list to hold all of the drives that exist on the network
        Private Shared m_Drives As New Generic.List(Of clsNetDrive)

        Public Sub New()
            BuildDriveList()
        End Sub

        ''' <summary>
        ''' The main drive array that holds all of the drives
        ''' </summary>
        ''' <value></value>
        ''' <returns>Returns the main drive array</returns>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Drives() As List(Of clsNetDrive)
            Get
                Return m_Drives
            End Get
        End Property

        ''' <summary>
        ''' Builds the network drive list
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub BuildDriveList()
            'Clear the current restults
            m_Drives.Clear()

            'get the system drives
            Dim DrvInfo() As DriveInfo = DriveInfo.GetDrives()
            Dim Drive As DriveInfo

            Dim UNCPath As Text.StringBuilder

            'loop through logical drives seeing if they are network drives
            For Each Drive In DrvInfo
                If Drive.DriveType = DriveType.Network Then
                    'Build the list
                    UNCPath = New System.Text.StringBuilder(255)

                    ' Drive.Name looks like "Z:\". The call expects "Z:", so the backslash is
                    ' removed first.
                    If WNetGetConnection(Drive.Name.Replace("\", ""), UNCPath, UNCPath.Capacity) = 0 AndAlso UNCPath.Length > 0 Then
                        ' Both stored prefixes end in "\", so swapping one for the other keeps exactly
                        ' one separator, e.g. "Z:\a.txt" becomes "\\srv\share\a.txt".
                        m_Drives.Add(New clsNetDrive(Drive.Name, UNCPath.ToString & "\"))
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Convert UNC to Local Drive
        ''' </summary>
        ''' <param name="sStr">File or Directory to convert</param>
        ''' <returns>Converted UNC to local path or path (unconverted) if error</returns>
        ''' <remarks></remarks>
        Public Function UNCtoLocal(ByVal sStr As String) As String
            SyncLock Me
                Dim retStr As String
                retStr = sStr

                'if is UNC
                If isUnc(sStr) = True Then
                    For Each oNet As clsNetDrive In m_Drives
                        ' Matching is a case-insensitive prefix test. The first matching entry in
                        ' list order wins, so when two drives map the same share, the earlier one
                        ' is used.
                        If sStr.Length >= oNet.NetShare.Length Then
                            If oNet.NetShare.ToLower = Left(sStr, oNet.NetShare.Length).ToLower Then
                                'try replace net share with drive letter
                                retStr = oNet.LocalDrive & Right(sStr, sStr.Length - oNet.NetShare.Length)
                                Exit For
                            End If
                        End If
                    Next
                End If
                ' The input comes back unchanged when it is not UNC or when no share matches.
                Return retStr
            End SyncLock
        End Function

        ''' <summary>
        ''' Convert Local Drive to UNC Path
        ''' </summary>
        ''' <param name="sStr">File or Directory to convert</param>
        ''' <returns>Converted path or path (unconverted) if error</returns>
        ''' <remarks></remarks>
        Public Function LocalToUNC(ByVal sStr As String) As String
            SyncLock Me
                Dim retStr As String
                retStr = sStr
                'If is not UNC
                If isUnc(sStr) = False Then
                    For Each oNet As clsNetDrive In m_Drives
                        If sStr.Length >= oNet.LocalDrive.Length Then
                            ' Case-insensitive, so "z:\data" matches the entry "Z:\".
                            If oNet.LocalDrive.ToLower = Left(sStr, oNet.LocalDrive.Length).ToLower Then
                                'try replace drive letter with net share
                                retStr = oNet.NetShare & Right(sStr, sStr.Length - oNet.LocalDrive.Length)
                                Exit For
                            End If
                        End If
                    Next
                End If
                Return retStr
            End SyncLock
        End Function

        ''' <summary>
        ''' Determines if Is UNC Path 
        ''' </summary>
        ''' <param name="sStr">File or Directory to convert</param>
        ''' <returns>Boolean depending on the string</returns>
        ''' <remarks></remarks>
        Public Function isUnc(ByVal sStr As String) As Boolean
            ' A path counts as UNC only if it has at least five characters, starts with two
            ' backslashes, and has another backslash from position 3 on. "\\a\b" qualifies;
            ' "\\server" does not.
            If sStr.Length >= 5 Then
                'check for leading double slash
                If Left(sStr, 2) = "\\" Then
                    'check for 3rd slash
                    If InStr(3, sStr, "\", CompareMethod.Text) > 0 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Class to hold network drive information
        ''' </summary>
        ''' <remarks></remarks>
        Public Class clsNetDrive
            Private m_LocalDrive As String = ""
            Private m_NetShare As String = ""

            Public Property LocalDrive() As String
                Get
                    Return m_LocalDrive
                End Get
                Set(ByVal value As String)
                    m_LocalDrive = value
                End Set
            End Property

            Public Property NetShare() As String
                Get
                    Return m_NetShare
                End Get
                Set(ByVal value As String)
                    m_NetShare = value
                End Set
            End Property

            Public Sub New(Optional ByVal Drive As String = "", Optional ByVal Share As String = "")
                m_LocalDrive = Drive
                m_NetShare = Share
            End Sub
        End Class

    End Class
End Namespace

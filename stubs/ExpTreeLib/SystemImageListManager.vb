' Small working replacement for the ExpTreeLib-style SystemImageListManager: shared small and
' large image lists holding the icon of each kind of item (folder, drive, and one per file
' extension, taken from Icon.ExtractAssociatedIcon where the platform gives one).
Public NotInheritable Class SystemImageListManager
    ''' <summary>
    ''' Every file with one extension shares a single cached icon, taken from whichever file of that
    ''' extension is asked for first; the Windows system image list gives files such as .exe and
    ''' .ico files their own icons.
    ''' </summary>
    Private Shared ReadOnly m_Small As New ImageList With {.ImageSize = New Size(16, 16), .ColorDepth = ColorDepth.Depth32Bit}
    Private Shared ReadOnly m_Large As New ImageList With {.ImageSize = New Size(32, 32), .ColorDepth = ColorDepth.Depth32Bit}
    Private Shared ReadOnly m_Index As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

    Private Sub New()
    End Sub

    Public Shared Sub SetListViewImageList(ByVal lv As ListView, ByVal forLargeIcons As Boolean, ByVal forceLoad As Boolean)
        If forLargeIcons Then lv.LargeImageList = m_Large Else lv.SmallImageList = m_Small
    End Sub

    Public Shared Sub SetTreeViewImageList(ByVal tv As TreeView, ByVal forceLoad As Boolean)
        tv.ImageList = m_Small
    End Sub

    Public Shared Function GetIconIndex(ByVal item As CShItem, ByVal getOpenIcon As Boolean, Optional ByVal getSelectedIcon As Boolean = False) As Integer
        Dim sKey As String
        Dim ico As Icon = Nothing
        If item.IsDisk OrElse item.IsMyComputer Then
            sKey = "<drive>"
        ElseIf item.IsFolder Then
            sKey = If(getOpenIcon, "<open folder>", "<folder>")
        Else
            sKey = IO.Path.GetExtension(item.Path)
        End If
        SyncLock m_Index
            If m_Index.ContainsKey(sKey) Then Return m_Index(sKey)
            If Not item.IsFolder AndAlso IO.File.Exists(item.Path) Then
                Try
                    ico = Icon.ExtractAssociatedIcon(item.Path)
                Catch ex As Exception
                End Try
            End If
            If ico Is Nothing Then ico = SystemIcons.WinLogo
            m_Small.Images.Add(New Bitmap(ico.ToBitmap(), m_Small.ImageSize))
            m_Large.Images.Add(New Bitmap(ico.ToBitmap(), m_Large.ImageSize))
            m_Index(sKey) = m_Small.Images.Count - 1
            Return m_Index(sKey)
        End SyncLock
    End Function
End Class

Imports LinqToTree

Namespace Data
''' <summary>
''' Represent the Visual Tree's result as IEnumerable(Of DependencyObject)
''' </summary>
Public Class VisualTreeAdapter
    Implements LinqToTree.ILinqTree(Of System.Windows.DependencyObject)


    Dim _item As System.Windows.DependencyObject
    Public Sub New(ByVal item As System.Windows.DependencyObject)
        _item = item
    End Sub

    ''' <summary>
    ''' Yields direct children only, in index order.
    ''' </summary>
    Public Iterator Function GetDescendants() As IEnumerable(Of System.Windows.DependencyObject) Implements ILinqTree(Of System.Windows.DependencyObject).GetDescendants
        Dim count = System.Windows.Media.VisualTreeHelper.GetChildrenCount(_item)
        For i = 0 To count - 1
            Dim child = System.Windows.Media.VisualTreeHelper.GetChild(_item, i)
            Yield child
        Next
    End Function
End Class

''' <summary>
''' Represent the file system's result as IEnumerable(Of DirectoryInfo)
''' </summary>
''' <remarks>
''' example:
''' ' Create a TreeNode for every subdirectory.
'''    For Each subDir As DirectoryInfo In dirInfo.GetDirectories
'''        folders.Nodes.Add(CreateDirectoryNode(subDir))
'''    Next
'''
'''and it become
'''
'''    dirInfo.ToTree(Function(dir) dir.GetDirectories).GetDescendants(1).Select(Function(x) CreateDirectoryNode(x))
''' </remarks>
Public Class FileSystemTreeAdapter
    Implements LinqToTree.ILinqTree(Of System.IO.DirectoryInfo)


    Dim _dir As System.IO.DirectoryInfo
    Public Sub New(ByVal dir As System.IO.DirectoryInfo)
        _dir = dir
    End Sub

    ''' <summary>
    ''' As an iterator, this reads the folder only when enumeration starts, and again on each
    ''' enumeration.
    ''' </summary>
    Public Iterator Function GetDescendants() As IEnumerable(Of System.IO.DirectoryInfo) Implements LinqToTree.ILinqTree(Of System.IO.DirectoryInfo).GetDescendants
        Dim dirs As System.IO.DirectoryInfo() = Nothing
        Try
            ' Any exception, such as access denied, is swallowed and leaves dirs as Nothing.
            dirs = _dir.GetDirectories
        Catch ex As Exception

        End Try

        If dirs Is Nothing Then
            ' An unreadable folder yields one Nothing entry instead of an empty sequence, so
            ' consumers must check each element for Nothing.
            Yield Nothing
        Else
            For Each dir In dirs
                Yield dir
            Next
        End If
    End Function
End Class

End Namespace

' Small working replacement, over System.IO, for the ExpTreeLib-style shell folder tree (ExpTree):
' a TreeView of CShItem folders, filled as nodes are expanded, that reports the selected folder.
Imports System.IO

Public Class ExpTree
    Inherits TreeView

    ''' <summary>Special folders a tree can start in; the values are the CSIDL numbers.</summary>
    Public Enum StartDir As Integer
        Desktop = ShellDll.CSIDL.DESKTOP
        Programs = ShellDll.CSIDL.PROGRAMS
        Personal = ShellDll.CSIDL.PERSONAL
        Favorites = ShellDll.CSIDL.FAVORITES
        StartMenu = ShellDll.CSIDL.STARTMENU
        MyMusic = ShellDll.CSIDL.MYMUSIC
        MyVideo = ShellDll.CSIDL.MYVIDEO
        DesktopDirectory = ShellDll.CSIDL.DESKTOPDIRECTORY
        MyComputer = ShellDll.CSIDL.DRIVES
        ApplicationData = ShellDll.CSIDL.APPDATA
        Windows = ShellDll.CSIDL.WINDOWS
        System = ShellDll.CSIDL.SYSTEM
        ProgramFiles = ShellDll.CSIDL.PROGRAM_FILES
        MyPictures = ShellDll.CSIDL.MYPICTURES
        Profile = ShellDll.CSIDL.PROFILE
    End Enum

    Public Event ExpTreeNodeSelected(ByVal SelPath As String, ByVal Item As CShItem)

    Private m_Root As CShItem

    Public Sub New()
        HideSelection = False
        SystemImageListManager.SetTreeViewImageList(Me, False)
    End Sub

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        If m_Root Is Nothing AndAlso Not DesignMode Then LoadRoot(CShItem.GetDeskTop())
    End Sub

    ''' <summary>The item at the top of the tree. Setting it rebuilds the tree and selects it.</summary>
    Public Property RootItem As CShItem
        Get
            Return m_Root
        End Get
        Set(value As CShItem)
            If value Is Nothing OrElse Not value.IsFolder Then Exit Property
            LoadRoot(value)
            SelectedNode = Nodes(0)
        End Set
    End Property

    Public ReadOnly Property SelectedItem As CShItem
        Get
            If SelectedNode Is Nothing Then Return Nothing
            Return CType(SelectedNode.Tag, CShItem)
        End Get
    End Property

    ''' <summary>Rebuilds the tree from the given root (Nothing keeps the current one) and opens
    ''' the folder that was selected again.</summary>
    Public Sub RefreshTree(ByVal rootCSI As CShItem)
        Dim sel As CShItem = SelectedItem
        LoadRoot(If(rootCSI, If(m_Root, CShItem.GetDeskTop())))
        If sel IsNot Nothing Then ExpandANode(sel) Else SelectedNode = Nodes(0)
    End Sub

    ''' <summary>Opens the tree down to the given folder and selects it.</summary>
    Public Function ExpandANode(ByVal newItem As CShItem) As Boolean
        If m_Root Is Nothing Then LoadRoot(CShItem.GetDeskTop())
        Dim node As TreeNode = Nodes(0)
        Do
            Dim cur As CShItem = CType(node.Tag, CShItem)
            If SameItem(cur, newItem) Then
                SelectedNode = node
                node.EnsureVisible()
                Return True
            End If
            FillNode(node)
            node.Expand()
            Dim nextNode As TreeNode = Nothing
            ' A real folder holding the path is taken before the virtual My Computer.
            For Each child As TreeNode In node.Nodes
                Dim ci As CShItem = CType(child.Tag, CShItem)
                If SameItem(ci, newItem) Then
                    nextNode = child
                    Exit For
                End If
                If ci.IsFileSystem AndAlso ci.Contains(newItem.Path) Then
                    nextNode = child
                    Exit For
                End If
                If ci.IsMyComputer AndAlso newItem.IsFileSystem AndAlso nextNode Is Nothing Then nextNode = child
            Next
            If nextNode Is Nothing Then Return False
            node = nextNode
        Loop
    End Function

    Private Shared Function SameItem(ByVal a As CShItem, ByVal b As CShItem) As Boolean
        If a.IsFileSystem <> b.IsFileSystem Then Return False
        If Not a.IsFileSystem Then Return a.DisplayName = b.DisplayName
        Return String.Equals(a.Path.TrimEnd(Path.DirectorySeparatorChar), b.Path.TrimEnd(Path.DirectorySeparatorChar), StringComparison.OrdinalIgnoreCase) _
            AndAlso a.IsDesktop = b.IsDesktop
    End Function

    Private Sub LoadRoot(ByVal root As CShItem)
        m_Root = root
        BeginUpdate()
        Nodes.Clear()
        Dim n As TreeNode = MakeNode(root)
        Nodes.Add(n)
        FillNode(n)
        n.Expand()
        EndUpdate()
    End Sub

    Private Function MakeNode(ByVal item As CShItem) As TreeNode
        Dim n As New TreeNode(item.DisplayName) With {.Tag = item}
        n.ImageIndex = SystemImageListManager.GetIconIndex(item, False)
        n.SelectedImageIndex = SystemImageListManager.GetIconIndex(item, True)
        ' A placeholder child gives the node its expand sign until it is filled.
        n.Nodes.Add(New TreeNode(""))
        Return n
    End Function

    Private Sub FillNode(ByVal node As TreeNode)
        If node.Nodes.Count = 1 AndAlso node.Nodes(0).Tag Is Nothing Then
            node.Nodes.Clear()
            For Each item As CShItem In CType(node.Tag, CShItem).GetDirectories()
                node.Nodes.Add(MakeNode(item))
            Next
        End If
    End Sub

    Protected Overrides Sub OnBeforeExpand(e As TreeViewCancelEventArgs)
        Cursor = Cursors.WaitCursor
        FillNode(e.Node)
        Cursor = Cursors.Default
        MyBase.OnBeforeExpand(e)
    End Sub

    Protected Overrides Sub OnAfterSelect(e As TreeViewEventArgs)
        MyBase.OnAfterSelect(e)
        Dim item As CShItem = CType(e.Node.Tag, CShItem)
        If item IsNot Nothing Then RaiseEvent ExpTreeNodeSelected(item.Path, item)
    End Sub
End Class
